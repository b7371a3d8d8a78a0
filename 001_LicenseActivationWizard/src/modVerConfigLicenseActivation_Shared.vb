''' <summary>
''' Sets the recipients of the licence activation e-mail on the shared VerConfig object according to
''' the feature set. The To address and name are always the same fixed pair, while the Cc pair is
''' chosen from the feature set code. It must therefore run before any code that reads these four
''' VerConfig fields to build the message.
''' </summary>
Module modVerConfigLicenseActivation_Shared

    '***************************************************************************************
    'Procedure:     SetVerConfigLicenseActivationMsgToAndMsgCc()
    'Purpose:       
    '
    'Inputs:        
    '
    'Outputs:       
    Public Sub SetVerConfigLicenseActivationMsgToAndMsgCc(FeatureSet As String)
        Try
            With VerConfig
                .LicenseActivationEmailMsgToEmail = "activation@vendor.example"
                .LicenseActivationEmailMsgToName = "SERVOsoft Activation"

                ' Feature set codes are compared as exact strings, so "0103" or " 103" matches no
                ' case. Several codes share one Cc recipient; for example, "109" and "120" give
                ' the same pair.
                Select Case FeatureSet
                    Case "103", "105"
                        .LicenseActivationEmailMsgCcEmail = "activation@partner-a.example"
                        .LicenseActivationEmailMsgCcName = "ALNOMEX SERVOsoft Activation"
                    Case "104"
                        .LicenseActivationEmailMsgCcEmail = "activation@partner-b.example"
                        .LicenseActivationEmailMsgCcName = "DALVIRO SERVOsoft Activation"
                    Case "106"
                        .LicenseActivationEmailMsgCcEmail = "activation@partner-c.example"
                        .LicenseActivationEmailMsgCcName = "SERVOsoft SELDELIO"
                    Case "109", "120"
                        .LicenseActivationEmailMsgCcEmail = "activation@partner-d.example"
                        .LicenseActivationEmailMsgCcName = "Quadavia SERVOsoft Activation"
                    Case "107"
                        .LicenseActivationEmailMsgCcEmail = "activation@partner-e.example"
                        .LicenseActivationEmailMsgCcName = "Cymerio SERVOsoft Activation"
                    Case "108"
                        .LicenseActivationEmailMsgCcEmail = "activation@partner-f.example"
                        .LicenseActivationEmailMsgCcName = "Garverex SERVOsoft Activation"
                    Case "112"
                        .LicenseActivationEmailMsgCcEmail = "activation@partner-g.example"
                        .LicenseActivationEmailMsgCcName = "Melvanex SERVOsoft Activation"
                    Case "115"
                        .LicenseActivationEmailMsgCcEmail = "activation@partner-h.example"
                        .LicenseActivationEmailMsgCcName = "Calvodor SERVOsoft Activation"
                    Case "116"
                        .LicenseActivationEmailMsgCcEmail = "activation@partner-i.example"
                        .LicenseActivationEmailMsgCcName = "FenveZa SERVOsoft Activation"
                    Case "118"
                        .LicenseActivationEmailMsgCcEmail = "activation@partner-j.example"
                        .LicenseActivationEmailMsgCcName = "Valrolor SERVOsoft Activation"
                    Case "119"
                        .LicenseActivationEmailMsgCcEmail = "activation@partner-k.example"
                        .LicenseActivationEmailMsgCcName = "MelraRia SERVOsoft Activation"
                    Case Else
                        ' Codes with no partner clear both Cc fields, so a recipient set by an
                        ' earlier call for another feature set is not carried over.
                        .LicenseActivationEmailMsgCcEmail = ""
                        .LicenseActivationEmailMsgCcName = ""
                End Select
            End With
        Catch ex As Exception
            ' On an error the fields keep whatever was already assigned, so the To pair may be new
            ' while the Cc pair is left from before.
            ErrorHandler("", MsgBoxStyle.OkOnly, True, True)
        End Try
    End Sub



End Module
