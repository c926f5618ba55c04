
' The program keeps its model in globals (HM) and forms in default instances: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's start: the main form loads as My.Application loads it, with the welcome dialog.
''' </summary>
Public Class StartTests
    ''' <summary>
    ''' Runs the program's Load with no command-line arguments; a timer presses the welcome
    ''' dialog's buttons, as a user would, while it is shown modally.
    ''' </summary>
    Friend Shared Sub SinArgumentos()
        Dim app = CRISIS2007.My.MyProject.Application
        Dim setter As MethodInfo = GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.Instance Or BindingFlags.NonPublic).GetSetMethod(True)
        setter.Invoke(app, New Object() {New ReadOnlyCollection(Of String)(New List(Of String))})
    End Sub

    <Fact>
    Public Sub StartShowsWelcomeThenUntitledMainWindow()
        SinArgumentos()
        Dim vioBienvenida As Boolean = False
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is CRISIS2007.frmWelcome AndAlso f.Visible Then
                                           vioBienvenida = (f.Text = CRISIS2007.NOMBRE_VER)
                                           CType(f, CRISIS2007.frmWelcome).Cmdexit.PerformClick()
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        Dim principal As CRISIS2007.frmBas = CRISIS2007.My.MyProject.Forms.frmBas
        principal.Show()
        Application.DoEvents()
        reloj.Stop()
        Try
            Assert.True(vioBienvenida, "welcome")
            Assert.Equal(CRISIS2007.NOMBRE_VER & "- (Untitled)", principal.Text)
            Assert.True(principal.Enabled, "enabled")
            Assert.NotNull(CRISIS2007.HM.MALLA)
            Assert.True(principal.mnuOpen.Enabled, "mnuOpen")
            Assert.True(principal.cmdOpen.Enabled)
            Assert.False(principal.mnuHazardMaps.Enabled)
            Assert.False(principal.cmdHazard.Enabled)
        Finally
            principal.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub InitialTipsWritesExampleAndListsTips()
        Dim bienvenida As New CRISIS2007.frmWelcome
        bienvenida.Show()
        Dim arch As String = IO.Path.Combine(CRISIS2007.My.MyProject.Application.Info.DirectoryPath, "Example", "EXAMPLE1.DAT")
        If IO.File.Exists(arch) Then IO.File.Delete(arch)
        bienvenida.Cmdinitial.PerformClick()
        bienvenida.Close()
        Assert.True(bienvenida.Listtip.Items.Count > 0)
        Dim lineas() As String = IO.File.ReadAllLines(arch)
        Assert.StartsWith("[CRISIS2007 format", lineas(0))
        Assert.Contains(lineas, Function(l) l.EndsWith("Ciudades.asc"))
    End Sub
End Class
