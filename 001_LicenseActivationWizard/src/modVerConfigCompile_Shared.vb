''' <summary>
''' These are compile-time constants, so each value is fixed into the build and changing one needs a
''' rebuild.
''' </summary>
Friend Module modVerConfigCompile_Shared
    'increment app version manually
    Public Const iVERSION As Integer = 10

    'Cloud Release, change to "True" before publishing
    Public Const gCLOUD_VERSION As Boolean = False

    'Beta Release Versions
    Public Const BETA_VERSION As Boolean = False

    Public Const BETA_VERSION_PARALLEL_INSTALL As Boolean = False

End Module
