Public Enum eDialogButtons
    OkOnly
    OK = OkOnly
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
    Information
    Success
End Enum
