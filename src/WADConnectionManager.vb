Imports System.Reflection
Imports com.sap.bi.et.common
Imports com.sap.bi.et.wad.wadconst

''' <summary>
''' The version flags are shared across all callers and keep the result of the last check until a
''' failure clears them.
''' </summary>
Public Class WADConnectionManager
    Shared mFrontendVersionOk As Boolean = False
    Shared mBackendVersionOk As Boolean = False

    ''' <summary>
    ''' Logs on when not connected and checks the versions until both flags hold; after that an
    ''' existing connection reuses the stored flags. Returns True only if still connected and both
    ''' flags hold, unless the registry override is set.
    ''' </summary>
    Public Shared Function AssureLoggedOn() As Boolean
        Dim lResultCode As Boolean
        Dim sTemp As String
        Dim sCorrection As String
        Dim IsError As Boolean
        Dim TxtError As String
        Dim TxtDevLoc As String
        Dim TxtVersion As String
        Dim sBackendVersion As String
        Dim sStatusCode As String

        lResultCode = True
        If Not (Communication.CommunicationFactory.Connected) OrElse Not (mFrontendVersionOk AndAlso mBackendVersionOk) Then
            If Not Communication.CommunicationFactory.Connected Then Communication.CommunicationFactory.LogOn(Nothing, False, False, False, Communication.BExSAPConnection.BExDebugLevel.Normal)
            If BExControls.BExSystemProperties.CheckCTOAndGuiAttached(Nothing, Communication.BExSAPConnection.BExDebugLevel.Normal) Then
            End If
            If Not Communication.CommunicationFactory.Connected Then
                lResultCode = False
                mFrontendVersionOk = False
                mBackendVersionOk = False
            End If

            ' Version checks run only for the WAD prefix; for any other prefix both flags keep
            ' their earlier values.
            If lResultCode AndAlso BExTrace.APPPrefix = "WAD" Then

                sBackendVersion = ""
                sStatusCode = ""
                TxtError = ""
                IsError = False
                TxtDevLoc = ""
                TxtVersion = ""
                sCorrection = ""

                If Not Communication.CommunicationFactory.CheckComponentVersion(Communication.Application.WAD, sBackendVersion, sStatusCode, TxtError, IsError, TxtDevLoc, TxtVersion, sCorrection, Assembly.GetEntryAssembly()) Then
                    ' Status "001" rejects the frontend, "002" only informs, and any other failing
                    ' status still accepts it.
                    If sStatusCode = "001" Then
                        Message.MsgBox(TxtError, MsgBoxStyle.Critical, Nothing)
                        mFrontendVersionOk = False
                    ElseIf sStatusCode = "002" Then
                        Message.MsgBox(TxtError, MsgBoxStyle.Information, Nothing)
                        mFrontendVersionOk = True
                    Else
                        ' OSS 1734626/2005
                        mFrontendVersionOk = True
                    End If
                Else
                    mFrontendVersionOk = True
                End If

                ' How do we know the version of the backend?
                ' for 2004s WAD is native backend support, but that is only to protect from user error (wrong system logged on), not to ensure some minimum release
                ' Hence 40a can be supported, but the backend changes must be known to the user (It is generally checked in synchronously with the framework update)
                If Not GlobalConst.TrueWAD70 Then
                    ' Since there is no compatibility on the middleware there is no lower limit for the backend
                    Message.MsgBox(WADR3Text.WADText("780", "Please log on to a Netweaver BI 7.x system. System &1 does not have the minimum version required &2.", Communication.CommunicationFactory.SAPConnection.BWSystem, "70007"), MsgBoxStyle.Critical, Nothing)
                    mBackendVersionOk = False
                Else
                    mBackendVersionOk = True
                End If
            End If
        End If
        'check if backend is allowed
        sTemp = BExRegistryServices.RegistryGet("WAD", "IKnowWhatIAmDoing", "FALSE")
        ' Any registry value other than FALSE (case-insensitive) skips the version flags, but a
        ' missing connection still fails below.
        If sTemp.ToUpper.Equals("FALSE") Then
            If mBackendVersionOk AndAlso mFrontendVersionOk Then
                If lResultCode Then
                    lResultCode = True
                Else
                    lResultCode = False
                End If
            Else
                lResultCode = False
            End If
        Else
            lResultCode = True
        End If

        ' On any failure the session is logged off and both flags cleared, so the next call logs
        ' on and checks again.
        If Not (Communication.CommunicationFactory.Connected) OrElse Not lResultCode Then
            BExSB.BExSBMgr.SetStatusBarWAD(BExSB.BExSBMsg.EnumBEXSBState.WARN, WADR3Text.WADText("139", "Connection to selected system could not be established."), BExSB.BExSBMsg.EnumBEXSBFocusBehaviour.None)
            Communication.CommunicationFactory.LogOff()
            mFrontendVersionOk = False
            mBackendVersionOk = False
            Return False
        End If
        Return True
    End Function

    Private Function CheckAllowedBackendVersion() As Boolean

    End Function
End Class
