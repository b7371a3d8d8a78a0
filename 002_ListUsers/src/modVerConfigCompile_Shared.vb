Imports Microsoft.VisualBasic
Module modVerConfigCompile_Shared
    Public Const iVERSION As Integer = 10

    ''' <summary>
    ''' These switches are compile-time constants, so any code that branches on them is fixed at
    ''' build time; all are off here.
    ''' </summary>
    Public Const gCLOUD_VERSION As Boolean = False

    Public Const BETA_VERSION As Boolean = False
    Public Const BETA_VERSION_PARALLEL_INSTALL As Boolean = False
End Module
