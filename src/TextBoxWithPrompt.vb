' Extends the standard text box so one hint string appears two ways: as a tooltip on hover, and as
' the native cue banner shown while the box is empty. A short tooltip delay makes the hint show
' quickly.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class TextBoxWithPrompt
    Inherits TextBox

    Const EM_SETCUEBANNER As Int32 = &H1501
    Private tinfo As ToolTip

    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Int32, ByVal wParam As Int32, <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Int32
    End Function

    Sub New()
        Me.tinfo = New ToolTip()
        With Me.tinfo
            .AutomaticDelay = 100  '' 默认1000 太久了，很烦
            .AutoPopDelay = 10000
        End With
    End Sub

    Private _hintText As String = ""
    Public Property HintText As String
        Get
            Return Me._hintText
        End Get
        Set(value As String)
            Me._hintText = value
            Me.tinfo.SetToolTip(Me, value)  '' 表现为tip
            ' Sends the Win32 cue-banner message to the control's handle. A wParam of 0 hides the
            ' banner once the box has focus.
            SendMessage(Handle, EM_SETCUEBANNER, 0, value)   '' 表现为：输入时清除tip;否则选择不要develop to VB .net 直接使用sendmessage
        End Set
    End Property

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The box creates the tooltip, so it releases it here.
        If disposing Then Me.tinfo.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
