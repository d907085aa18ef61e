' Stand-in for the Remote Desktop ActiveX control (COM, Windows only): see README.md.
Namespace MSTSCLib
    ''' <summary>
    ''' One settings object behind AdvancedSettings, AdvancedSettings2 and AdvancedSettings7: each is
    ''' a view of the same settings, so a value set through one reads the same through the others.
    ''' </summary>
    Public Class AjustesAvanzados
        Public Property BitmapPeristence As Integer
        Public Property BitmapPersistence As Integer
        Public Property CachePersistenceActive As Integer
        Public Property Compress As Integer
        Public Property SmoothScroll As Integer
        Public Property SmartSizing As Boolean
        Public Property RedirectDrives As Boolean
        Public Property RedirectPrinters As Boolean
        Public Property RedirectClipboard As Boolean
        Public Property BandwidthDetection As Boolean
        Public Property NetworkConnectionType As Integer
        Public Property ContainerHandledFullScreen As Integer
        Public Property DisplayConnectionBar As Boolean
        Public Property EnableCredSspSupport As Boolean
    End Class
End Namespace
