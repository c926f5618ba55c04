''' <summary>
''' Holds one shared string field and a set of named Byte constants, each giving a fixed number to a
''' topic such as "about_crisis" or "zoom_tools", so other code can refer to a topic by name instead
''' of by its number; no methods are defined, and nothing here reads or sets the field.
''' </summary>
Module modHelp
    ''' <summary>
    ''' Declared without an initializer, so it stays Nothing until some code assigns it, and any
    ''' reader must ensure that assignment has happened first.
    ''' </summary>
    Public HELPNAMESPACE As String

    ''' <summary>
    ''' Every value is a Byte, so each must stay within 0 to 255, or the declaration will not
    ''' compile. The list is ordered by name, not by number. The values run from 1 to 70 with gaps
    ''' at 62, 64 and 65, plus a single 203. No two constants share a value, so check for clashes
    ''' before adding one.
    ''' </summary>
    Public Const IDH_about_crisis As Byte = 2
    Public Const IDH_ame_for_a_single_scenario As Byte = 68
    Public Const IDH_ame_for_multiple_scenarios As Byte = 67
    Public Const IDH_area_source As Byte = 22
    Public Const IDH_attenuation_data As Byte = 9
    Public Const IDH_attenuation_tables As Byte = 13
    Public Const IDH_basic_theoretical_background As Byte = 32
    Public Const IDH_batch_execution As Byte = 45
    Public Const IDH_builtin_attenuation_models As Byte = 52
    Public Const IDH_button_bar_commands As Byte = 15
    Public Const IDH_capra_ame_generation As Byte = 63
    Public Const IDH_cities_file As Byte = 20
    Public Const IDH_city_selection As Byte = 57
    Public Const IDH_draw_hazard_map As Byte = 54
    Public Const IDH_example_des_file As Byte = 38
    Public Const IDH_example_eps_file As Byte = 48
    Public Const IDH_example_fue_file As Byte = 30
    Public Const IDH_example_gra_file As Byte = 26
    Public Const IDH_example_map_file As Byte = 27
    Public Const IDH_example_res_file As Byte = 25
    Public Const IDH_example_smx_file As Byte = 47
    Public Const IDH_fixed_return_periodintensity As Byte = 56
    Public Const IDH_frequently_asked_questions_about_crisis As Byte = 35
    Public Const IDH_generation_of_earthquake_normal_ame As Byte = 70
    Public Const IDH_generation_of_earthquake_parametric_ame As Byte = 69
    Public Const IDH_generation_of_tsunami_ame_file As Byte = 66
    Public Const IDH_geometry_of_the_sources As Byte = 5
    Public Const IDH_global_parameters As Byte = 8
    Public Const IDH_grid_or_list_of_sites As Byte = 4
    Public Const IDH_hazard_maps As Byte = 21
    ''' <summary>
    ''' At 1, this is the lowest value in the set.
    ''' </summary>
    Public Const IDH_help As Byte = 1
    Public Const IDH_importing_shp_files As Byte = 59
    Public Const IDH_imprecision_in_disaggregation_tables As Byte = 43
    Public Const IDH_intensities_screen As Byte = 10
    Public Const IDH_intensityreturn_period_scale As Byte = 58
    Public Const IDH_introduction As Byte = 14
    Public Const IDH_line_source As Byte = 23
    Public Const IDH_magnitudedistance_disaggregation_results As Byte = 39
    Public Const IDH_map_and_cities_file_selection As Byte = 18
    Public Const IDH_map_file As Byte = 19
    Public Const IDH_measuring_distances_suggested_by_dr_r_secanell As Byte = 40
    Public Const IDH_menu_commands As Byte = 16
    Public Const IDH_open_an_existing_input_file As Byte = 11
    Public Const IDH_output_files As Byte = 29
    Public Const IDH_point_source As Byte = 24
    Public Const IDH_points_defining_exceedance_rate_curves As Byte = 46
    Public Const IDH_possibility_of_importing_shape_files As Byte = 61
    Public Const IDH_probabilistic_interpretation_of_attenuation_relations As Byte = 34
    Public Const IDH_problems_with_inactive_sources As Byte = 42
    Public Const IDH_program_limits As Byte = 12
    Public Const IDH_relation_between_magnitude_and_fault_size As Byte = 41
    Public Const IDH_rupture_arearupture_length As Byte = 49
    Public Const IDH_save_hazard_map As Byte = 51
    Public Const IDH_save_the_data_to_a_file As Byte = 3
    Public Const IDH_seismicity As Byte = 6
    Public Const IDH_seismicity_models_used As Byte = 33
    Public Const IDH_shp_files As Byte = 60
    Public Const IDH_sigma_truncation_in_builtin_models As Byte = 44
    Public Const IDH_site_selection As Byte = 55
    Public Const IDH_spatial_integration_procedure As Byte = 31
    Public Const IDH_special_attenuation_models As Byte = 37
    Public Const IDH_summary_of_the_sources As Byte = 7
    Public Const IDH_types_of_sources As Byte = 36
    Public Const IDH_uncertainty_in_the_maximum_magnitude As Byte = 50
    Public Const IDH_uniform_hazard_spectrum As Byte = 28
    Public Const IDH_validate_data_save_and_start_execution As Byte = 17
    Public Const IDH_zoom_tools As Byte = 53
    ''' <summary>
    ''' This is the only value above 70 and the only name out of alphabetical order. It still fits
    ''' in a Byte, as 203 is below 255.
    ''' </summary>
    Public Const IDH_Capra_AME_file As Byte = 203
End Module
