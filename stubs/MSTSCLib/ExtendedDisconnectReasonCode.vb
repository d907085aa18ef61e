' Stand-in for the Remote Desktop ActiveX control (COM, Windows only): see README.md.
Namespace MSTSCLib
    ''' <summary>
    ''' Extended disconnect reasons, with the numbers Microsoft documents for them.
    ''' </summary>
    Public Enum ExtendedDisconnectReasonCode
        exDiscReasonNoInfo = 0
        exDiscReasonAPIInitiatedDisconnect = 1
        exDiscReasonAPIInitiatedLogoff = 2
        exDiscReasonServerIdleTimeout = 3
        exDiscReasonServerLogonTimeout = 4
        exDiscReasonReplacedByOtherConnection = 5
        exDiscReasonOutOfMemory = 6
        exDiscReasonServerDeniedConnection = 7
        exDiscReasonServerDeniedConnectionFips = 8
        exDiscReasonServerInsufficientPrivileges = 9
        exDiscReasonServerFreshCredsRequired = 10
        exDiscReasonRpcInitiatedDisconnectByUser = 11
        exDiscReasonLogoffByUser = 12
        exDiscReasonLicenseInternal = 256
        exDiscReasonLicenseNoLicenseServer = 257
        exDiscReasonLicenseNoLicense = 258
        exDiscReasonLicenseErrClientMsg = 259
        exDiscReasonLicenseHwidDoesntMatchLicense = 260
        exDiscReasonLicenseErrClientLicense = 261
        exDiscReasonLicenseCantFinishProtocol = 262
        exDiscReasonLicenseClientEndedProtocol = 263
        exDiscReasonLicenseErrClientEncryption = 264
        exDiscReasonLicenseCantUpgradeLicense = 265
        exDiscReasonLicenseNoRemoteConnections = 266
        exDiscReasonLicenseCreatingLicStoreAccDenied = 267
        exDiscReasonRdpEncInvalidCredentials = 768
        exDiscReasonProtocolRangeStart = 4096
        exDiscReasonProtocolRangeEnd = 32767
    End Enum
End Namespace
