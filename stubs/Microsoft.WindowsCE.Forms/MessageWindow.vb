' Stand-in for the device's message window (MessageWindow and Message of Microsoft.WindowsCE.Forms),
' which these machines lack, with the device's part that delivers a message to it: CoreDll finds
' a window by its caption and sends it a message, which ends in the window's WndProc on the
' thread that made the window, as the device's SendMessage does.
Imports System.Collections.Generic
Imports System.Windows.Forms

Public Structure Message
    Public HWnd As IntPtr
    Public Msg As Integer
    Public WParam As IntPtr
    Public LParam As IntPtr

    Public Shared Function Create(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Message
        Dim m As Message
        m.HWnd = hWnd
        m.Msg = msg
        m.WParam = wParam
        m.LParam = lParam
        Return m
    End Function
End Structure

Public Class MessageWindow
    Implements IDisposable

    ' A hidden control made on the window's thread, so a message sent from another thread runs there.
    Private ReadOnly ctlThread As New Control
    Private ReadOnly hWindow As IntPtr

    Public Property Text() As String = ""

    Public Sub New()
        ctlThread.CreateControl()
        hWindow = CoreDll.Register(Me)
    End Sub

    Public ReadOnly Property Hwnd() As IntPtr
        Get
            Return hWindow
        End Get
    End Property

    Protected Overridable Sub WndProc(ByRef m As Message)
    End Sub

    Friend Sub Deliver(ByVal msg As Message)
        If ctlThread.InvokeRequired Then
            ctlThread.Invoke(New Action(Sub() WndProc(msg)))
        Else
            WndProc(msg)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CoreDll.Unregister(hWindow)
        ctlThread.Dispose()
    End Sub
End Class

''' <summary>
''' The device's window functions that another program uses to reach a message window.
''' </summary>
Public Module CoreDll
    Private ReadOnly dicWindows As New Dictionary(Of IntPtr, MessageWindow)
    Private nLastHandle As Integer

    Friend Function Register(ByVal wnd As MessageWindow) As IntPtr
        SyncLock dicWindows
            nLastHandle += 1
            dicWindows.Add(New IntPtr(nLastHandle), wnd)
            Return New IntPtr(nLastHandle)
        End SyncLock
    End Function

    Friend Sub Unregister(ByVal hWnd As IntPtr)
        SyncLock dicWindows
            dicWindows.Remove(hWnd)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The newest window whose caption is sWindowName, or IntPtr.Zero. Message windows have no
    ''' class name of their own, so sClassName is not compared.
    ''' </summary>
    Public Function FindWindow(ByVal sClassName As String, ByVal sWindowName As String) As IntPtr
        SyncLock dicWindows
            Dim hFound As IntPtr = IntPtr.Zero
            For Each pair As KeyValuePair(Of IntPtr, MessageWindow) In dicWindows
                If pair.Value.Text = sWindowName Then hFound = pair.Key
            Next
            Return hFound
        End SyncLock
    End Function

    ''' <summary>
    ''' Hands the message to the window's WndProc and returns when it has run. False when no window
    ''' has that handle.
    ''' </summary>
    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal nMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
        Dim wnd As MessageWindow = Nothing
        SyncLock dicWindows
            If Not dicWindows.TryGetValue(hWnd, wnd) Then Return False
        End SyncLock
        wnd.Deliver(Message.Create(hWnd, nMsg, wParam, lParam))
        Return True
    End Function
End Module
