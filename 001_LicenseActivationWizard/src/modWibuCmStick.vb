Imports System.IO
Imports System.Text
Imports CodeMeter

''' <summary>
''' All members are shared module state. Each function opens its own CodeMeter handle, uses it and
''' releases it in its Finally block, so no handle outlives the call. The one exception is
''' GetHandleToCmBoxGivenSerialNumber, which hands its handle back to the caller, and the caller
''' must release it.
''' </summary>
Module modWibuCmStick

#Region "Variables"

	Public thisCmDglCurrentBoxInfo As CmBoxInfo
	''' <summary>
	''' One CodeMeter.Api instance, typed As Object, is shared by every function here. Because the
	''' field is Object, its calls and their return types are resolved at run time, so a misspelled
	''' member or a wrong argument type only fails when that line actually runs.
	''' </summary>
	Dim cmApi As Object = New CodeMeter.Api

	Public thisCmAccessOption As CodeMeter.CmAccessOption


#End Region

#Region "CodeMeter Stick Create Remote Context File"

	''' <summary>
	''' RemoteContextFilePathAndFilename:
	'''   The Activation Request/Remote Context is written to this path and file
	''' bCmActVM: 
	'''   Value passed in and returned by reference
	'''   Set to True when the CmAct VM template file was used to create the CmAct container
	''' CmAct: 
	'''   When it checks for a selected booked existing license - it is here - presumably FirmCode value filtered to only see CmAct licenses
	'''   When we can pass NOTHING for CmAct it will use local Server by default
	'''   When we pass a CmActServername then ExistingLicenseSelected may be blank.
	'''   if we have NOTHING for both then we can't tell what type of dongle or license it might be
	''' CmDgl:
	'''   We pass in the Dongle Serial number here and we can get slightly more detailed information about the dongle
	'''   if passed NOTHING then we can't get very much information about the dongle
	''' </summary>
	''' <param name="RemoteContextFilePathAndFilename"></param>
	''' <param name="firmCode"></param>
	''' <param name="ExistingLicenseSelected"></param>
	''' <param name="bCmActVM"></param>
	''' <param name="CmDglCurrentBoxInfo"></param>
	''' <returns></returns>
	Public Function CreateRemoteContextFile(RemoteContextFilePathAndFilename As String, firmCode As UInteger, ByVal ExistingLicenseSelected As modGlobalVars.stExistingLicense, ByRef bCmActVM As Boolean, CmAccessOption As CmAccessOption, Optional ByRef CmDglCurrentBoxInfo As CodeMeter.CmBoxInfo = Nothing, Optional CmActServerName As String = "") As Boolean
		' Dispatches on the firm code. CmAct firm codes take the template-and-request path, which
		' may set bCmActVM and uses CmActServerName. Any other firm code reads the context from
		' the given box, and only that path uses CmAccessOption and CmDglCurrentBoxInfo. An
		' exception thrown by either path shows the generic error and returns False.
		Try
			If IsCmActFirmCode(firmCode) Then
				Return ActivateCmActTemplateFileAndGenerateActivationRequest(RemoteContextFilePathAndFilename, firmCode, ExistingLicenseSelected, bCmActVM, CmActServerName)
			Else
				Return CreateCmStickRemoteContextFile(RemoteContextFilePathAndFilename, firmCode, CmAccessOption, CmDglCurrentBoxInfo)
			End If
		Catch ex As Exception
			ErrorHandler()
			Return False
		End Try
	End Function

	''' <summary>
	''' For CmAct, if CmAccessOption 
	'''   1   - then we can access a remote CmAct server
	'''   0   - then we can access the local CmAct container
	''' </summary>
	''' <param name="LicenseRequestPathAndFilename"></param>
	''' <returns></returns>
	Public Function ActivateCmActTemplateFileAndGenerateActivationRequest(LicenseRequestPathAndFilename As String, firmCode As UInteger, ByVal ExistingLicenseSelected As modGlobalVars.stExistingLicense, ByRef bCmActVM As Boolean, Optional CmActServerName As String = "") As Boolean
		Dim CmActErrorCode As CodeMeter.ErrorCodes2
		Dim hcmse As CodeMeter.HCMSysEntry = Nothing
		Dim cmapi2 As CmAccess2
		Dim CmAccessOption As CmAccessOption

		Try
			' The first handle is opened to the subsystem itself with no firm code or box. Access
			' option 0 means local and is switched to 1 when a server name is given. The same
			' option is reused when the container handle is reopened further down.
			cmapi2 = New CmAccess2
			cmapi2.Ctrl = CType(524288, CmAccess.[Option])
			CmAccessOption = CType(0, CodeMeter.CmAccessOption)

			If CmActServerName <> "" Then
				cmapi2.Servername = CmActServerName
				CmAccessOption = CType(1, CodeMeter.CmAccessOption)
			End If

			hcmse = cmApi.CmAccess2(CmAccessOption, cmapi2)
			If hcmse Is Nothing Then
				MsgBox(
					GetMsg(1558) & vbNewLine &
					vbNewLine &
					"Could not access CodeMeter Subsystem",
					MsgBoxStyle.Critical, VerConfig.DisplayName)
				Return False
			End If

			' Does a corresponding Container already exist on the system/machine
			Dim CmBoxInfos() As CmBoxInfo
			Dim CmActLicenseContainerExists As Boolean = False
			' A container is created from a template only when no existing box was selected. The
			' normal template is tried first. Only when that attempt fails with error code 273 is
			' the user asked whether to try the VM template, and only a Yes answer tries it.
			If ExistingLicenseSelected.CmBoxInfo Is Nothing Then
				Dim CmActCalvatroLicenseTemplate_TEST_FirmCode = "CalvaTro CmAct Template.wbb"
				Dim CmActCalvatroLicenseTemplateVM_TEST_FirmCode = "CalvaTro CmAct VM Template.wbb"

				' On a development PC with firm code 5010, only the normal template name is
				' swapped. The VM template name is left unchanged.
				If bRunningOnDevPC AndAlso firmCode = 5010 Then
					CmActCalvatroLicenseTemplate_TEST_FirmCode = "FC 5010 TEST CmAct Template.wbb"
				End If
				CmActLicenseContainerExists = CreateCmActLicenseContainerUsingTemplate(ProgramFolders.LicenseLocation & CmActCalvatroLicenseTemplate_TEST_FirmCode, hcmse, CmActErrorCode)
				If Not CmActLicenseContainerExists AndAlso CmActErrorCode = CType(273, CodeMeter.ErrorCodes2) Then
					If MsgBox(GetMsg(1555) & vbNewLine & vbNewLine & GetMsg(1593, "CalvaTro ACT VM") & vbNewLine & vbNewLine & GetMsg(1573) & "?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, VerConfig.DisplayName) = MsgBoxResult.Yes Then
						CmActLicenseContainerExists = CreateCmActLicenseContainerUsingTemplate(ProgramFolders.LicenseLocation & CmActCalvatroLicenseTemplateVM_TEST_FirmCode, hcmse, CmActErrorCode)
						If CmActLicenseContainerExists Then
							' bCmActVM is set only when the VM template succeeded. It is never
							' cleared here, so a True value passed in stays True.
							bCmActVM = True
						End If
					End If
				End If
			End If
			' With a selected box, container creation is skipped and the flow goes on to look that
			' box up. Without a selection, a failed creation ends here; the template function has
			' already shown any message, and a No or Cancel answer shows nothing more.
			If Not CmActLicenseContainerExists AndAlso ExistingLicenseSelected.CmBoxInfo Is Nothing Then
				Return False
			End If

			' Boxes are listed on the subsystem handle with option 4. A null result reports the
			' last CodeMeter error code and text and returns False.
			CmBoxInfos = cmApi.CmGetBoxes(hcmse, CType(4, CodeMeter.CmGetBoxesOption))
			If CmBoxInfos Is Nothing Then
				MsgBox(
					GetMsg(1558) & vbNewLine &
					vbNewLine &
					"Error occured directly accessing CodeMeterAct container" & vbNewLine &
					vbNewLine &
					"Error " & cmApi.CmGetLastErrorCode() & ": " & cmApi.CmGetLastErrorText,
					MsgBoxStyle.Critical, VerConfig.DisplayName)
				Return False
			End If

			Dim ind As Integer = -1
			' After a container was created or found, the box to use is the inactive one that
			' InactiveLicenseRequestExists finds under WibuFirmCode, matched from the end of the
			' list. Otherwise it is the selected box, matched on both BoxMask and SerialNumber
			' from the start of the list. ind stays -1 when nothing matches.
			If CmActLicenseContainerExists Then
				Dim tempExistingInactiveLicense = New modGlobalVars.stExistingLicense
				If InactiveLicenseRequestExists(WibuFirmCode, tempExistingInactiveLicense, CmActServerName) Then
					For mLoop = CmBoxInfos.GetUpperBound(0) To 0 Step -1
						If CmBoxInfos(mLoop).BoxMask = tempExistingInactiveLicense.CmBoxInfo.BoxMask AndAlso CmBoxInfos(mLoop).SerialNumber = tempExistingInactiveLicense.CmBoxInfo.SerialNumber Then
							ind = mLoop
							Exit For
						End If
					Next
				End If
			Else
				For mLoop = 0 To CmBoxInfos.GetUpperBound(0)
					If ExistingLicenseSelected.CmBoxInfo.BoxMask = CmBoxInfos(mLoop).BoxMask AndAlso ExistingLicenseSelected.CmBoxInfo.SerialNumber = CmBoxInfos(mLoop).SerialNumber Then
						ind = mLoop
						Exit For
					End If
				Next mLoop
			End If

			' For example, a selected box 3-12345 that is not in the list gives a message ending
			' "Existing Box not found: 3-12345". With no selection the message ends with the fixed
			' bracketed error tag.
			If ind = -1 Then
				Dim error_msg = GetMsg(1558) & vbNewLine & vbNewLine & "Existing Box not found: "
				If ExistingLicenseSelected.CmBoxInfo Is Nothing Then
					error_msg = error_msg & "[Error 3210]"
				Else
					error_msg = error_msg & ExistingLicenseSelected.CmBoxInfo.BoxMask.ToString & "-" & ExistingLicenseSelected.CmBoxInfo.SerialNumber.ToString
				End If
				MsgBox(error_msg, MsgBoxStyle.Critical, VerConfig.DisplayName)
				Return False
			End If
			Console.WriteLine("Detected " + CmBoxInfos(ind).BoxMask.ToString + "-" + CmBoxInfos(ind).SerialNumber.ToString)

			' release handle in case the vm needs to be rebooted
			cmApi.CmRelease(hcmse)

			' The second handle addresses the chosen box directly by BoxMask and SerialNumber
			' under WibuFirmCode. The server name is set again only for the remote option, because
			' the first CmAccess2 object was replaced.
			cmapi2 = New CmAccess2
			cmapi2.Ctrl = CType(1048576, CmAccess.[Option])
			cmapi2.FirmCode = WibuFirmCode
			cmapi2.BoxMask = CmBoxInfos(ind).BoxMask
			cmapi2.SerialNumber = CmBoxInfos(ind).SerialNumber
			If CmAccessOption = CType(1, CodeMeter.CmAccessOption) Then
				cmapi2.Servername = CmActServerName
			End If

			hcmse = cmApi.CmAccess2(CmAccessOption, cmapi2)
			If hcmse Is Nothing Then
				MsgBox(
					GetMsg(1558) & vbNewLine &
					vbNewLine &
					"Error occured directly accessing CodeMeterAct container" & vbNewLine &
					vbNewLine &
					"Error " & cmApi.CmGetLastErrorCode() & ": " & cmApi.CmGetLastErrorText,
					MsgBoxStyle.Critical, VerConfig.DisplayName)
				Return False
			End If

			Dim cmactreq = New CmActRequest
			' VB array bounds are inclusive, so this buffer holds 261121 bytes. Option 25 fills it
			' with the request, which is decoded as UTF-8 without the unused trailing zero bytes.
			Dim act_container As Byte() = New Byte(261120) {}
			If cmApi.CmActLicenseControl(hcmse, CType(25, CodeMeter.CmActLicenseControlOption), cmactreq, act_container) Then
				Dim s As String = Encoding.UTF8.GetString(act_container, 0, act_container.Length).TrimEnd(ChrW(0))
				' The append argument is False, so an existing file at this path is overwritten. A
				' False result from the request call returns False without any message.
				Dim sw As StreamWriter = New StreamWriter(LicenseRequestPathAndFilename, False, Encoding.UTF8)
				sw.WriteLine(s)
				sw.Close()
				Return True
			End If
			Return False
		Catch ex As Exception
			ErrorHandler("Unable to create License Activation Request" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
			Return False
		Finally
			' This runs on every exit, including the early Return False paths, and releases
			' whichever handle is open at that moment.
			If hcmse IsNot Nothing Then
				cmApi.CmRelease(hcmse)
			End If
			hcmse = Nothing
		End Try
	End Function

	''' <summary>
	''' Tests if a given WibuCodeMeterAct CodeMeter Subsystem is accessible given the full server name
	''' </summary>
	''' <param name="CmActServerName"></param>
	''' <returns></returns>
	Public Function CanConnectToCodeMeterSubSystemGivenServerName(CmActServerName As String) As Boolean
		Dim hcmse As CodeMeter.HCMSysEntry = Nothing
		Dim cmapi2 As CmAccess2

		Try
			' An empty name returns False without contacting anything. Otherwise, success means
			' only that a handle to the named server could be obtained with access option 1, and
			' that handle is released at once in the Finally block. An exception leaves the
			' default False result.
			If CmActServerName = "" Then Return False

			cmapi2 = New CmAccess2
			cmapi2.Ctrl = CType(524288, CmAccess.[Option])
			cmapi2.Servername = CmActServerName
			hcmse = cmApi.CmAccess2(CType(1, CodeMeter.CmAccessOption), cmapi2)
			Return hcmse IsNot Nothing
		Catch ex As Exception
			ErrorHandler()
		Finally
			If hcmse IsNot Nothing Then
				cmApi.CmRelease(hcmse)
			End If
			hcmse = Nothing
		End Try
	End Function


	Private Function CreateCmActLicenseContainerUsingTemplate(TemplatePathAndFilename As String, ByRef hcmse As CodeMeter.HCMSysEntry, ByRef CmActErrorCode As CodeMeter.ErrorCodes2) As Boolean
		Dim FILE_READ_CHUNK_SIZE As Int64
		Dim i As Int64

		Try
			' A missing template shows its path and returns False without touching CmActErrorCode,
			' so the caller keeps whatever value that variable already held.
			If Not FileExists(TemplatePathAndFilename) Then
				MsgBox(
					GetMsg(1558) & vbNewLine &
					vbNewLine &
					"CmAct Template file not found" & vbNewLine &
					vbNewLine &
					TemplatePathAndFilename,
					MsgBoxStyle.Critical, VerConfig.DisplayName)
				Return False
			End If

			' Attempt to create corresponding Container from Template file
			Dim FS As FileStream = New FileStream(TemplatePathAndFilename, FileMode.Open)
			' Length minus one is the upper bound, so the array has exactly Length bytes. A
			' 10-byte file gives bound 9 and ten single-byte reads. An empty file gives bound -1,
			' an empty array and no reads.
			FILE_READ_CHUNK_SIZE = FS.Length - 1
			Dim containerFile As Byte() = New [Byte](FILE_READ_CHUNK_SIZE) {}
			For i = 0 To FILE_READ_CHUNK_SIZE
				containerFile(i) = CByte(FS.ReadByte())
			Next
			FS.Close()

			' Success, or a last error code of 266, counts as the container existing. Error code
			' 273 is passed back without a message so that
			' ActivateCmActTemplateFileAndGenerateActivationRequest can offer the VM template. Any
			' other code is shown and also passed back. Every failure branch returns the default
			' False.
			If cmApi.CmActLicenseControl(hcmse, CType(21, CodeMeter.CmActLicenseControlOption), containerFile) OrElse cmApi.CmGetLastErrorCode = CType(266, CodeMeter.ErrorCodes2) Then
				Return True
			Else
				If cmApi.CmGetLastErrorCode() = CType(273, CodeMeter.ErrorCodes2) Then
					CmActErrorCode = cmApi.CmGetLastErrorCode()
				Else
					MsgBox(
						GetMsg(1558) & vbNewLine &
						vbNewLine &
						"Error occured accessing box for Activation Request generation" & vbNewLine &
						vbNewLine &
						"Error " & cmApi.CmGetLastErrorCode() & ": " & cmApi.CmGetLastErrorText,
						MsgBoxStyle.Critical, VerConfig.DisplayName)
					CmActErrorCode = cmApi.CmGetLastErrorCode()
				End If
			End If
		Catch ex As Exception
			ErrorHandler()
		End Try
	End Function

	''' <summary>
	''' WIBU Code Meter (WibuKey)
	''' Normal Dongle Sticks where it does NOT require or use CODE METER ACT kind of remote context
	'''   Get the Context from the Wibu CodeMeter Dongle Stick
	''' </summary>
	''' <param name="firmCode"></param>
	''' 
	Public Function CreateCmStickRemoteContextFile(RemoteContextFilePathAndFilename As String, firmCode As UInteger, CmAccessOption As CmAccessOption, ByRef CmDglCurrentBoxInfo As CodeMeter.CmBoxInfo) As Boolean
		Dim hcmse As CodeMeter.HCMSysEntry = Nothing
		Dim cmAccessInfo As CodeMeter.CmAccess

		Try
			' Without box info there is no box to read the context from. The message appears only
			' for dongle firm codes; other firm codes fail silently with False.
			If CmDglCurrentBoxInfo Is Nothing Then
				If IsCmStickFirmCode(firmCode) Then
					MsgBox(
					GetMsg(1552, firmCode) & vbNewLine &
					vbNewLine &
					GetMsg(1553),
					MsgBoxStyle.Critical, VerConfig.DisplayName)
				End If
				Return False
			End If

			cmAccessInfo = New CmAccess
			cmAccessInfo.Ctrl = CType(1048576, CmAccess.[Option])
			' The firm code goes into the access request only for access option 1. Otherwise it is
			' 0, and the box is chosen by the BoxInfo passed in.
			If CmAccessOption = CType(1, CodeMeter.CmAccessOption) Then
				cmAccessInfo.FirmCode = firmCode
			Else
				cmAccessInfo.FirmCode = 0
			End If
			cmAccessInfo.ProductCode = 0
			cmAccessInfo.BoxInfo = CmDglCurrentBoxInfo
			hcmse = cmApi.CmAccess(CmAccessOption, cmAccessInfo)

			If hcmse Is Nothing Then
				MsgBox(
						"Unable to get CodeMeter handle",
						MsgBoxStyle.Critical, VerConfig.DisplayName)
				Return False
			End If

			' This firm code is passed as the only entry of the firm code list given to
			' CmGetRemoteContext, which writes the context file straight to
			' RemoteContextFilePathAndFilename.
			Dim fcs(0) As UInteger
			fcs(0) = firmCode
			If Not cmApi.CmGetRemoteContext(hcmse, RemoteContextFilePathAndFilename, CType(0, CodeMeter.CmGetContextFileOption), fcs) Then
				MsgBox(
					"CmGetRemoteContext failed" & vbNewLine &
					vbNewLine &
					RemoteContextFilePathAndFilename & vbNewLine &
					vbNewLine &
					GetMsg(2810) & " " & cmApi.CmGetLastErrorCode & ": " & cmApi.CmGetLastErrorText & "     ",
					MsgBoxStyle.Critical, VerConfig.DisplayName)
				cmApi.CmRelease(hcmse)
				hcmse = Nothing
				Return False
			Else
				Return True
			End If
		Catch ex As Exception
			ErrorHandler("Unable to create License Activation Request" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
			Return False
		Finally
			If hcmse IsNot Nothing Then
				cmApi.CmRelease(hcmse)
			End If
			hcmse = Nothing
		End Try
	End Function


#End Region

#Region "CodeMeter Stick Execute Remote Update File"

	''' <summary>
	''' Handle Remote Update File For CmAct or Dongle Sticks
	''' </summary>
	''' <returns></returns>
	Public Function ExecuteRemoteUpdateFile(RemoteUpdateFilePathAndFilename As String, firmCode As UInteger) As Boolean
		' Dispatches by firm code in the same way as CreateRemoteContextFile. The Finally block
		' deletes the update file only when the result is True, so a failed or thrown update
		' leaves the file in place for another attempt.
		Try
			If IsCmActFirmCode(firmCode) Then
				ExecuteRemoteUpdateFile = ExecuteCmActRemoteUpdateFile(RemoteUpdateFilePathAndFilename, firmCode)
			Else
				ExecuteRemoteUpdateFile = ExecuteCmStickRemoteUpdateFile(RemoteUpdateFilePathAndFilename, firmCode)
			End If
		Catch ex As Exception
			ErrorHandler()
		Finally
			If ExecuteRemoteUpdateFile AndAlso FileExists(RemoteUpdateFilePathAndFilename) Then
				DeleteFile(RemoteUpdateFilePathAndFilename)
			End If
		End Try
	End Function

	Public Function ExecuteCmActRemoteUpdateFile(RemoteUpdateFilePathAndFilename As String, firmCode As UInteger) As Boolean
		Dim hcmse As CodeMeter.HCMSysEntry = Nothing

		Try
			Dim cmApi As New CodeMeter.Api
			Dim cmapi2 As CmAccess2

			cmapi2 = New CmAccess2
			cmapi2.Ctrl = CType(524288, CmAccess.[Option])
			' Opens the local subsystem with option 0 and no server name, so CmAct updates are
			' always applied on this machine. The box list below serves only as a check that
			' listing succeeds before the file is read.
			hcmse = cmApi.CmAccess2(CType(0, CodeMeter.CmAccessOption), cmapi2)
			If hcmse Is Nothing Then
				MsgBox(
					GetMsg(1558) & vbNewLine &
					vbNewLine &
					"Could not access CodeMeter subsystem: " & cmApi.CmGetLastErrorText,
					MsgBoxStyle.Critical, VerConfig.DisplayName)
			Else
				Dim CmBoxInfos() As CodeMeter.CmBoxInfo

				CmBoxInfos = cmApi.CmGetBoxes(hcmse, CType(4, CodeMeter.CmGetBoxesOption))
				If CmBoxInfos Is Nothing Then
					MsgBox(
						GetMsg(1558) & vbNewLine &
						vbNewLine &
						"Error occured accessing box for Activation Request generation: " & cmApi.CmGetLastErrorText,
						MsgBoxStyle.Critical, VerConfig.DisplayName)
				Else
					If hcmse Is Nothing Then
						MsgBox(
							GetMsg(1558) & vbNewLine &
							vbNewLine &
							"Error occured directly accessing CodeMeterAct container: " & cmApi.CmGetLastErrorText,
							MsgBoxStyle.Critical, VerConfig.DisplayName)
					Else
						Dim FILE_READ_CHUNK_SIZE As Int64

						' The whole update file is read into a byte array the same way the
						' template is read. It is then passed to CmActLicenseControl with option
						' 21, the same option used to create a container from a template. Every
						' failing branch shows a message and falls through to the default False.
						Dim FS As FileStream = New FileStream(RemoteUpdateFilePathAndFilename, FileMode.Open)
						FILE_READ_CHUNK_SIZE = FS.Length - 1
						Dim containerFile As Byte() = New [Byte](FILE_READ_CHUNK_SIZE) {}

						For i = 0 To FILE_READ_CHUNK_SIZE
							containerFile(i) = CByte(FS.ReadByte())
						Next
						FS.Close()

						If cmApi.CmActLicenseControl(hcmse, CType(21, CodeMeter.CmActLicenseControlOption), containerFile) Then
							Return True
						Else
							MsgBox(GetMsg(1558) & vbNewLine & vbNewLine & "Error attempting to Activate CodeMeterAct License: " & cmApi.CmGetLastErrorText, MsgBoxStyle.Critical, VerConfig.DisplayName)
						End If
					End If
				End If
			End If
		Catch ex As Exception
			ErrorHandler(ex.Message, MsgBoxStyle.Critical)
			Return False
		Finally
			If hcmse IsNot Nothing Then
				cmApi.CmRelease(hcmse)
			End If
			hcmse = Nothing
		End Try
	End Function

	Public Function ExecuteCmStickRemoteUpdateFile(RemoteUpdateFilePathAndFilename As String, firmCode As UInteger) As Boolean
		Dim hcmse As CodeMeter.HCMSysEntry = Nothing
		Dim cmAccessInfo As CodeMeter.CmAccess
		Dim cmapioption As CodeMeter.CmAccessOption

		Try
			cmAccessInfo = New CmAccess
			' Opens the local subsystem with firm code 0 and product code 0. The update is applied
			' through this handle without naming a box, so it proceeds only when exactly one box
			' is connected.
			cmapioption = CType(0, CodeMeter.CmAccessOption)
			cmAccessInfo.Ctrl = CType(65536, CmAccess.[Option])
			cmAccessInfo.FirmCode = 0
			cmAccessInfo.ProductCode = 0
			hcmse = cmApi.CmAccess(cmapioption, cmAccessInfo)

			' When reached through ExecuteRemoteUpdateFile, the firm code is never CmAct, so boxes
			' are listed with option 1 on a separate handle. A null handle or zero boxes gives the
			' not-found message. More than one box gives a warning with the count. Only exactly
			' one box reaches CmSetRemoteUpdate.
			Dim selectedBoxInfos() As CodeMeter.CmBoxInfo = GetListOfConnectedBoxes(IsCmActFirmCode(firmCode), cmapioption)

			If hcmse Is Nothing OrElse selectedBoxInfos Is Nothing OrElse selectedBoxInfos.Count = 0 Then
				MsgBox(
							GetMsg(1552, firmCode) & vbNewLine &
							vbNewLine &
							GetMsg(1553),
					MsgBoxStyle.Critical, VerConfig.DisplayName)
			ElseIf selectedBoxInfos.Count > 1 Then
				MsgBox(GetMsg(1556, selectedBoxInfos.Count) & vbNewLine & vbNewLine & GetMsg(1557), MsgBoxStyle.Exclamation, VerConfig.DisplayName)
			Else
				If cmApi.CmSetRemoteUpdate(hcmse, RemoteUpdateFilePathAndFilename) Then
					Return True
				Else
					MsgBox("Error occured executing the update file at:" & vbNewLine &
						   vbNewLine &
						   RemoteUpdateFilePathAndFilename & vbNewLine &
						   vbNewLine &
						   "CmSetRemoteUpdate failed: " & cmApi.CmGetLastErrorText,
						   MsgBoxStyle.Critical, VerConfig.DisplayName)
				End If
			End If
		Catch ex As Exception
			ErrorHandler(ex.Message, MsgBoxStyle.Critical)
			Return False
		Finally
			If hcmse IsNot Nothing Then
				cmApi.CmRelease(hcmse)
			End If
			hcmse = Nothing
		End Try
	End Function


#End Region

	Private Function GetListOfConnectedBoxes(bCmAct As Boolean, CmAccessOption As CmAccessOption) As CodeMeter.CmBoxInfo()
		Dim hcmse As CodeMeter.HCMSysEntry = Nothing
		Dim cmAccessInfo As CmAccess

		Try
			cmAccessInfo = New CmAccess
			' Opens with firm code 0 and product code 0 on the given access option. CmAct lists
			' with option 4 and others with option 1. Returns Nothing if no handle is obtained or
			' an exception is thrown. The returned array stays usable after the handle is
			' released.
			cmAccessInfo.Ctrl = CType(524288, CmAccess.[Option])
			cmAccessInfo.FirmCode = 0
			cmAccessInfo.ProductCode = 0

			hcmse = cmApi.CmAccess(CmAccessOption, cmAccessInfo)
			If hcmse IsNot Nothing Then
				Dim CmGetBoxesOption As CodeMeter.CmGetBoxesOption = CType(1, CodeMeter.CmGetBoxesOption)
				If bCmAct Then
					CmGetBoxesOption = CType(4, CodeMeter.CmGetBoxesOption)
				End If
				Return cmApi.CmGetBoxes(hcmse, CmGetBoxesOption)
			Else
				Return Nothing
			End If
		Catch ex As Exception
			ErrorHandler()
			Return Nothing
		Finally
			If hcmse IsNot Nothing Then
				cmApi.CmRelease(hcmse)
			End If
			hcmse = Nothing
		End Try
	End Function

#Region "List Product Codes for Firm Code"

	''' <summary>
	''' Given a Firm Code get a list of License Entries (WibuBoxes) for Dongle Sticks or CmAct
	''' For Dongle Sticks - this is a list of Product Codes for the Firm Code.
	''' </summary>
	''' <param name="firmCode"></param>
	''' <param name="ExistingLicense"></param>
	''' <param name="CmAccessOption"></param>
	''' <param name="CmBoxInfo"></param>
	Public Sub GetListOfProductCodeEntriesForAFirmCode(firmCode As UInteger, productCode As UInteger, ByRef ExistingLicense() As modGlobalVars.stExistingLicense, CmAccessOption As CmAccessOption, Optional ByRef CmBoxInfo As CodeMeter.CmBoxInfo = Nothing)
		' ExistingLicense is reset to Nothing and grows by one element per box entry found, using
		' ReDim Preserve. Callers must treat Nothing as no licenses. idxExistingLicense starts at
		' -1, so the first entry lands at index 0.
		ExistingLicense = Nothing
		Dim idxExistingLicense As Integer = -1

		Dim hcmse As CodeMeter.HCMSysEntry = Nothing
		Dim cmapiCmAccessOption As CodeMeter.CmAccessOption = CmAccessOption
		Dim CmGetBoxesOption As CodeMeter.CmGetBoxesOption
		Dim cmapi2 As CodeMeter.CmAccess2
		Dim CmBoxInfos() As CodeMeter.CmBoxInfo

		Try
			If IsCmActFirmCode(firmCode) Then
				CmGetBoxesOption = CType(4, CodeMeter.CmGetBoxesOption)
			Else
				CmGetBoxesOption = CType(1, CodeMeter.CmGetBoxesOption)
			End If
			cmapi2 = New CmAccess2
			cmapi2.Ctrl = CType(524288, CmAccess.[Option])
			cmapi2.ProductCode = 0

			' A box with nonzero BoxMask and SerialNumber narrows the first handle to that box
			' with firm code 0. Otherwise the firm code selects the boxes. The filter inside the
			' loop only checks whether CmBoxInfo is Nothing, so a passed box with zero values
			' still restricts the results to boxes with those values.
			If CmBoxInfo IsNot Nothing AndAlso CmBoxInfo.BoxMask <> 0 AndAlso CmBoxInfo.SerialNumber <> 0 Then
				cmapi2.BoxMask = CmBoxInfo.BoxMask
				cmapi2.SerialNumber = CmBoxInfo.SerialNumber
				cmapi2.FirmCode = 0
			Else
				cmapi2.FirmCode = firmCode
			End If
			hcmse = cmApi.CmAccess2(cmapiCmAccessOption, cmapi2)

			' get info about all found boxes with option encryption code associated to firmCode
			CmBoxInfos = cmApi.CmGetBoxes(hcmse, CmGetBoxesOption)
			If CmBoxInfos IsNot Nothing Then
				For iBox As Integer = 0 To CmBoxInfos.GetUpperBound(0)
					' Was box requested? If not specific box then yes!
					If CmBoxInfo Is Nothing OrElse (CmBoxInfos(iBox).BoxMask = CmBoxInfo.BoxMask AndAlso CmBoxInfos(iBox).SerialNumber = CmBoxInfo.SerialNumber) Then

						' release handle in case the vm needs to be rebooted
						If hcmse IsNot Nothing Then
							cmApi.CmRelease(hcmse)
							hcmse = Nothing
						End If

						' Each matching box gets a fresh handle addressed by BoxMask and
						' SerialNumber, with firm and product code 0. That box's entries for
						' firmCode are then read with content option 3.
						cmapi2.Ctrl = CType(524288, CmAccess.[Option])
						cmapi2.FirmCode = 0
						cmapi2.ProductCode = 0
						cmapi2.BoxMask = CmBoxInfos(iBox).BoxMask
						cmapi2.SerialNumber = CmBoxInfos(iBox).SerialNumber

						hcmse = cmApi.CmAccess2(cmapiCmAccessOption, cmapi2)
						If hcmse IsNot Nothing Then
							Dim EntryList() As CodeMeter.CmBoxEntry2 = cmApi.CmGetBoxContents2(hcmse, CType(3, CodeMeter.CmGetBoxContentsOption), firmCode, CmBoxInfos(iBox))
							If EntryList IsNot Nothing Then

								For iCBE As Integer = 0 To EntryList.GetUpperBound(0)
									idxExistingLicense += 1
									ReDim Preserve ExistingLicense(idxExistingLicense)
									With ExistingLicense(idxExistingLicense)
										.CmBoxInfo = CmBoxInfos(iBox)
										.CmBoxEntry = EntryList(iCBE)
										'CmAct the ProductName is already in the CmInfo data in the box
										If IsCmActFirmCode(firmCode) Then
											' For CmAct, every entry of a box gets the same
											' product name, taken from the box license info with
											' option 24. Dongle entries get a per-entry
											' description instead.
											Dim CmActLicenseInfo2 As CodeMeter.CmActLicenseInfo = cmApi.CmGetInfo(hcmse, CType(24, CodeMeter.CmGetInfoOption))
											.ProductName = CmActLicenseInfo2.ProductName
										Else
											.ProductName = GetCmDglLicenseDescription(CmBoxInfos(iBox), EntryList(iCBE), CmGetBoxesOption, cmapiCmAccessOption)
										End If
										' A zero expiry counter is skipped, so entries without an
										' expiry show no date. Otherwise two spaces, the expiry
										' label and the date formatted yyyy-MM-dd are appended in
										' parentheses.
										If CType(EntryList(iCBE).ExpirationTime.SecondsSince01_01_2000, Int64) > 0 Then
											Dim ExpireDate As String = Format(EntryList(iCBE).ExpirationTime.GetDateTime, "yyyy-MM-dd")
											.ProductName &= "  (" & GetMsg(1565) & ": " & ExpireDate & ")"
										End If
									End With
								Next
							End If
						End If
					End If
				Next
			End If
		Catch ex As Exception
			ErrorHandler()
		Finally
			' Only the last box handle is still open here. Earlier ones were released at the top
			' of the next matching iteration.
			If hcmse IsNot Nothing Then
				cmApi.CmRelease(hcmse)
			End If
			hcmse = Nothing
		End Try
	End Sub

	''' <summary>
	''' Gets a Description of the Wibu Dongle Box Contents given the Box and Container information
	''' </summary>
	''' <param name="currentBoxInfo">The Box Information from a CmGetBoxes call</param>
	''' <param name="cmBoxEntry2">The Entry List from a CmGetBoxContents2 call</param>
	''' <returns></returns>
	Private Function GetCmDglLicenseDescription(currentBoxInfo As CodeMeter.CmBoxInfo, cmBoxEntry2 As CodeMeter.CmBoxEntry2, cmApiCmGetBoxesOption As CodeMeter.CmGetBoxesOption, cmApiCmAccessOption As CodeMeter.CmAccessOption) As String
		' The result starts empty. The Finally block replaces an empty result with the firm code,
		' product code and feature map numbers, so any failure, or an entry list of unexpected
		' size, still yields readable text.
		GetCmDglLicenseDescription = ""

		Dim hcmse As CodeMeter.HCMSysEntry = Nothing
		Dim cmAccessInfo As CodeMeter.CmAccess2

		Try
			' When to use each of these choices is a little confusing - seems to work for now
			cmAccessInfo = New CmAccess2
			' Access uses the entry's own firm and product code on that box, and always uses local
			' access option 0.
			cmAccessInfo.Ctrl = CType(256, CmAccess.[Option])
			cmAccessInfo.FirmCode = cmBoxEntry2.FirmCode
			cmAccessInfo.ProductCode = cmBoxEntry2.ProductCode
			cmAccessInfo.BoxMask = currentBoxInfo.BoxMask
			cmAccessInfo.SerialNumber = currentBoxInfo.SerialNumber

			hcmse = cmApi.CmAccess2(CType(0, CodeMeter.CmAccessOption), cmAccessInfo)
			If hcmse IsNot Nothing Then
				Dim cmEntryData() As CodeMeter.CmEntryData = cmApi.CmGetInfo(hcmse, CType(4, CodeMeter.CmGetInfoOption))

				Dim licenseEntry2ListIndex As Integer = -1
				' The third entry is used when three or more exist, and the second when there
				' are exactly two. With one entry, or none, the index stays -1. For example, 5
				' entries give index 2, 2 give index 1, and 1 gives -1, which leads to the
				' fallback text.
				Select Case cmEntryData.Count
					Case Is >= 3
						licenseEntry2ListIndex = 3 - 1
					Case 2
						licenseEntry2ListIndex = 2 - 1
				End Select

				If licenseEntry2ListIndex >= 0 Then
					' For example, box 3 with serial 12345 gives "SN 3-12345" followed by four
					' spaces. The entry data is then appended, decoded as UTF-16 and cut to
					' DataLen bytes, that is DataLen / 2 characters.
					GetCmDglLicenseDescription = "SN " & CType(currentBoxInfo.BoxMask, UInt32).ToString & "-" & currentBoxInfo.SerialNumber.ToString & "    "

					'Description is from Serial Number Entry 2 (if isCoded) & Entry 1 (if not isCoded)
					GetCmDglLicenseDescription &= Encoding.Unicode.GetString(cmEntryData(licenseEntry2ListIndex).Data).Substring(0, cmEntryData(licenseEntry2ListIndex).DataLen \ 2)
				End If
			End If
		Catch ex As Exception
			ErrorHandler()
			GetCmDglLicenseDescription = ""
		Finally
			If hcmse IsNot Nothing Then
				cmApi.CmRelease(hcmse)
			End If
			hcmse = Nothing

			If GetCmDglLicenseDescription = "" Then
				' For example, firm code 10, product code 20 and feature map 0 give "FC: 10   PC:
				' 20   FM: 0".
				GetCmDglLicenseDescription = "FC: " & CType(cmBoxEntry2.FirmCode, UInt32).ToString & "   " & "PC: " & CType(cmBoxEntry2.ProductCode, UInt32).ToString & "   " & "FM: " & CType(cmBoxEntry2.FeatureMap, UInt32).ToString
			End If
		End Try
	End Function


	Public Function InactiveLicenseRequestExists(firmCode As UInteger, ByRef ExistingInactiveLicense_ As modGlobalVars.stExistingLicense, Optional CmActServerName As String = "") As Boolean

		Dim hcmse As CodeMeter.HCMSysEntry = Nothing
		Dim CmGetBoxesOption As CodeMeter.CmGetBoxesOption
		Dim cmapiCmAccessOption As CodeMeter.CmAccessOption
		Dim cmapi2 As CmAccess2
		Dim CmBoxInfos() As CmBoxInfo

		Try
			' CmAct firm codes list boxes with option 4, using access option 1 only when a server
			' name is given and 0 otherwise. Dongle firm codes list with option 1 and access
			' option 2, and never use the server name.
			If IsCmActFirmCode(firmCode) Then
				CmGetBoxesOption = CType(4, CodeMeter.CmGetBoxesOption)
				If CmActServerName <> "" Then
					cmapiCmAccessOption = CType(1, CodeMeter.CmAccessOption)
				Else
					cmapiCmAccessOption = CType(0, CodeMeter.CmAccessOption)
				End If
			Else
				CmGetBoxesOption = CType(1, CodeMeter.CmGetBoxesOption)
				cmapiCmAccessOption = CType(2, CodeMeter.CmAccessOption)
			End If
			cmapi2 = New CmAccess2
			cmapi2.Ctrl = CType(1024, CmAccess.[Option])
			cmapi2.FirmCode = firmCode
			cmapi2.ProductCode = 0
			If CmGetBoxesOption = CType(4, CodeMeter.CmGetBoxesOption) AndAlso cmapiCmAccessOption = CType(1, CodeMeter.CmAccessOption) Then
				cmapi2.Servername = CmActServerName
			End If
			hcmse = cmApi.CmAccess2(cmapiCmAccessOption, cmapi2)

			' get info about all found boxes with option encryption code associated to firmCode
			If hcmse IsNot Nothing Then
				CmBoxInfos = cmApi.CmGetBoxes(hcmse, CmGetBoxesOption)

				If CmBoxInfos IsNot Nothing Then
					' Get the first Serial Number for this Firm Code that requires an Activation Request to be approved
					For mLoop As Integer = CmBoxInfos.GetUpperBound(0) To 0 Step -1
						If CmBoxInfos(mLoop).BoxMask = 32767 Then
							If hcmse IsNot Nothing Then
								cmApi.CmRelease(hcmse)
								hcmse = Nothing
							End If

							GetHandleToCmBoxGivenSerialNumber(hcmse, firmCode, cmapiCmAccessOption, CmBoxInfos(mLoop).BoxMask, CmBoxInfos(mLoop).SerialNumber)
							If hcmse IsNot Nothing Then
								If IsCmActFirmCode(firmCode) Then
									' The product name is filled in only for CmAct; for dongles it
									' keeps whatever the caller's structure held. CmBoxEntry is
									' cleared. Exit Function still runs the Finally block, which
									' releases the box handle, and the result is True. When no box
									' qualifies, the result is the default False.
									Dim CmActLicenseInfo As CodeMeter.CmActLicenseInfo = cmApi.CmGetInfo(hcmse, CType(24, CodeMeter.CmGetInfoOption))
									ExistingInactiveLicense_.ProductName = CmActLicenseInfo.ProductName
								End If
								ExistingInactiveLicense_.CmBoxInfo = CmBoxInfos(mLoop)
								ExistingInactiveLicense_.CmBoxEntry = Nothing
								InactiveLicenseRequestExists = True
								Exit Function
							End If
						End If
					Next
				End If
			End If
		Catch ex As Exception
			ErrorHandler()
		Finally
			If hcmse IsNot Nothing Then
				cmApi.CmRelease(hcmse)
			End If
			hcmse = Nothing
		End Try
	End Function

	Private Sub GetHandleToCmBoxGivenSerialNumber(ByRef hcmse_ As CodeMeter.HCMSysEntry, firmCode As UInteger, cmApiCmAccessOption As CodeMeter.CmAccessOption, BoxMask As UShort, SerialNumber As UInteger)
		' The output handle is cleared first, so a failure or exception leaves Nothing. A returned
		' handle belongs to the caller, which must release it.
		hcmse_ = Nothing
		Dim cmapi2 As CmAccess2

		Try
			cmapi2 = New CmAccess2
			cmapi2.Ctrl = CType(1048576, CmAccess.[Option])
			cmapi2.FirmCode = firmCode
			cmapi2.ProductCode = 0

			' it may also be possible to use the BoxMask being all ones 15 bits for BoxMask -- and Serial Number here to identify the box for CmAct
			cmapi2.BoxMask = BoxMask
			cmapi2.SerialNumber = SerialNumber

			hcmse_ = cmApi.CmAccess2(cmApiCmAccessOption, cmapi2)
		Catch ex As Exception
			ErrorHandler()
		End Try

	End Sub


	Public Function RemoveExistingLicense(firmCode As UInteger, ExistingLicense As modGlobalVars.stExistingLicense) As Boolean
		Try
			' BoxMask is narrowed to UShort and SerialNumber to UInt32 before the call. A value
			' outside those ranges throws and lands in the exception handler. The failure message
			' shows the product name, the box number and the last CodeMeter error. Both failure
			' paths return the default False.
			If RemoveExistingCmLicense(firmCode, CUShort(ExistingLicense.CmBoxInfo.BoxMask), CType(ExistingLicense.CmBoxInfo.SerialNumber, UInt32)) Then
				Return True
			Else
				MsgBox(GetMsg(1558) & vbNewLine & vbNewLine & "Error occured removing the existing license: " & vbNewLine & vbNewLine & ExistingLicense.ProductName & vbNewLine & CUInt(ExistingLicense.CmBoxInfo.BoxMask) & "-" & ExistingLicense.CmBoxInfo.SerialNumber & vbNewLine & vbNewLine & "Error " & cmApi.CmGetLastErrorCode & ": " & cmApi.CmGetLastErrorText,
					MsgBoxStyle.Critical, VerConfig.DisplayName)
			End If
		Catch ex As Exception
			ErrorHandler()
		End Try
	End Function

	Private Function FirmCodeEntryExist(firmCode As UInteger) As Boolean
		Dim hcmse As CodeMeter.HCMSysEntry = Nothing
		Dim cmapi2 As CmAccess2

		Try
			' The result is True only if a handle could be opened for this firm code with Ctrl
			' 1024 and access option 2. The handle is released immediately, so this is a presence
			' check only.
			cmapi2 = New CmAccess2
			cmapi2.Ctrl = CType(1024, CmAccess.[Option])
			cmapi2.FirmCode = firmCode
			cmapi2.ProductCode = 0
			hcmse = cmApi.CmAccess2(CType(2, CodeMeter.CmAccessOption), cmapi2)
			Return hcmse IsNot Nothing
		Catch ex As Exception
			ErrorHandler()
			Return False
		Finally
			If hcmse IsNot Nothing Then
				cmApi.CmRelease(hcmse)
			End If
			hcmse = Nothing
		End Try
	End Function


#End Region

End Module
