Module modVerConfigCompile_Shared
    ''' <summary>
    ''' Const values are fixed at build time, so changing any of these flags requires a rebuild.
    ''' </summary>
    Public Const iVERSION As Integer = 10
    Public Const gCLOUD_VERSION As Boolean = False
    Public Const BETA_VERSION As Boolean = False
    Public Const BETA_VERSION_PARALLEL_INSTALL As Boolean = False
End Module
