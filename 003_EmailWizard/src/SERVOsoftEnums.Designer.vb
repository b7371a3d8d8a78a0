Public Enum eDialogButtons
    OkOnly
    OkCancel
    YesNo
    YesNoCancel
    SaveCancel
    DeleteCancel
End Enum

Public Enum eDialogIcon
    None
    Ok
    Info
    Question
    Exclamation
    Critical
    Save
    SaveAs
    LicenseSelection
End Enum
