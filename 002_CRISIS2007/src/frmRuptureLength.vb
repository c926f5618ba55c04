''' <summary>
''' Dialog that returns the selected rupture-length option to its caller through Me.Tag. The OK
''' button stores a code from 1 to 8, and cancel stores 0. Loading the form links it to its help
''' topic.
''' </summary>
Public Class frmRuptureLength

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Tag starts at 0, so with no option checked OK gives the same result as cancel. Later
        ' checks overwrite earlier ones, so the highest-numbered checked option wins.
        Me.Tag = 0
        If opt_WC_SRL_SS.Checked = True Then Me.Tag = 1
        If opt_WC_SRL_R.Checked = True Then Me.Tag = 2
        If opt_WC_SRL_N.Checked = True Then Me.Tag = 3
        If opt_WC_SRL_G.Checked = True Then Me.Tag = 4

        If opt_WC_RLD_SS.Checked = True Then Me.Tag = 5
        If opt_WC_RLD_R.Checked = True Then Me.Tag = 6
        If opt_WC_RLD_N.Checked = True Then Me.Tag = 7
        If opt_WC_RLD_G.Checked = True Then Me.Tag = 8
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' 0 tells the caller that nothing was chosen.
        Me.Tag = 0
        Me.Close()
    End Sub

    Private Sub frmRuptureLength_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Se declara el namespace del archivo de ayuda
        hlp.HelpNamespace = HELPNAMESPACE

        'Se muestra el tema del archivo de ayuda
        hlp.SetHelpKeyword(Me, IDH_rupture_arearupture_length.ToString)
        ' TopicId makes the keyword act as a topic ID.
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)

    End Sub
End Class
