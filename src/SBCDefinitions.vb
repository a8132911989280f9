''' <summary>
''' Shared integer constants: capacity limits for supports, segments, loads and autosaved files,
''' plus numeric codes for load types and EN1990 load combination types.
''' </summary>
Public Class SBCDefinitions

    Public Const MAX_SUPPORTS As Integer = 100
    Public Const MAX_SEGMENTS As Integer = 101
    Public Const MAX_VALUES_IN_ROW As Integer = 50
    Public Const MAX_LOADS As Integer = 100

    ' Load types
    Public Const DISTRIBUTED_LOAD As Integer = 1
    Public Const POINT_LOAD As Integer = 2
    Public Const MOMENT_LOAD As Integer = 3
    Public Const SELFWEIGHT_LOAD As Integer = 4

    'EN1990 load combination types
    Public Const ULTIMATE_LIMIT_STATE As Integer = 11
    ''' <summary>
    ''' Limit state codes 11 to 13 never overlap load type codes 1 to 4, keeping both sets distinct.
    ''' </summary>
    Public Const SERVICE_LIMIT_STATE As Integer = 12
    Public Const KVASIPERMANENT_LIMIT_STATE As Integer = 13


    'Autosave variables
    Public Const MAX_NUMBER_OF_AUTOSAVED_FILES As Integer = 100


End Class
