Imports System.Windows.Forms

''' <summary>
''' Makes a form a borderless, topmost window that covers the primary monitor, or the combined width
''' of all monitors when MultiMon is set, and later puts it back. PantallaCompleta first stores the
''' form's window state, border, topmost flag and bounds through Save. Restaurar writes that stored
''' state back and clears IsMaximized. Minimizar minimizes the form and, outside full screen,
''' reapplies any stored state. Each instance holds one stored state, so it serves one form at a
''' time.
''' </summary>
Public Class formEstadoPantalla
    Public IsMaximized As Boolean = False
    Private winState As Windows.Forms.FormWindowState
    Private brdStyle As Windows.Forms.FormBorderStyle
    Private topMost As Boolean
    Private bounds As Rectangle
    Private desktopBounds As Rectangle

    Public Sub PantallaCompleta(ByVal targetForm As Windows.Forms.Form, ByVal MultiMon As Boolean)
        ' A second call while already full screen does nothing, so the stored state is not
        ' replaced by full-screen values.
        If Me.IsMaximized = False Then
            Me.IsMaximized = True
            Me.Save(targetForm)
            ' Setting Normal first lets the bounds set below take effect on a form that was
            ' maximized.
            targetForm.WindowState = FormWindowState.Normal
            targetForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            Dim screenWidth As Integer = SystemInformation.PrimaryMonitorSize.Width
            Dim screenLeft As Integer = 0
            ' Example: two 1920-wide monitors, one at left -1920, give left -1920 and width 3840,
            ' with the primary monitor's height at top 0.
            If MultiMon Then
                screenWidth = 0
                For Each mon As Screen In Screen.AllScreens
                    If mon.Bounds.Left < screenLeft Then
                        screenLeft = mon.Bounds.Left
                    End If
                    screenWidth = screenWidth + mon.Bounds.Width
                Next
            End If
            targetForm.DesktopBounds = New Rectangle(screenLeft, 0, _
                screenWidth, SystemInformation.PrimaryMonitorSize.Height)
            targetForm.TopMost = True
        End If
    End Sub

    Sub Save(ByVal targetForm As Windows.Forms.Form)
        Me.winState = targetForm.WindowState
        Me.brdStyle = targetForm.FormBorderStyle
        Me.topMost = targetForm.TopMost
        Me.bounds = targetForm.Bounds
        Me.desktopBounds = targetForm.DesktopBounds
    End Sub

    Sub Restaurar(ByVal targetForm As Windows.Forms.Form, ByVal Multimon As Boolean)
        ' Window state is restored before the bounds, so the stored bounds apply to a form in its
        ' earlier state.
        targetForm.WindowState = Me.winState
        targetForm.FormBorderStyle = Me.brdStyle
        targetForm.TopMost = Me.topMost
        targetForm.Bounds = Me.bounds
        targetForm.DesktopBounds = Me.desktopBounds
        Me.IsMaximized = False
    End Sub

    Public Sub Minimizar(ByVal targetForm As Windows.Forms.Form, ByVal Multimon As Boolean)
        If Me.IsMaximized Then
            targetForm.WindowState = FormWindowState.Minimized
        Else
            targetForm.WindowState = FormWindowState.Minimized
            ' Sin Save (nunca en pantalla completa) no hay estado que restaurar.
            If Me.bounds.IsEmpty Then Return
            targetForm.FormBorderStyle = Me.brdStyle
            targetForm.TopMost = Me.topMost
            targetForm.Bounds = Me.bounds
            targetForm.DesktopBounds = Me.desktopBounds
            IsMaximized = False
        End If
    End Sub


End Class
