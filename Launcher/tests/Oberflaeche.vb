Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

' Runs a test's steps on one UI thread with a message loop, as the Launcher's forms expect
' (My.Forms keeps its forms per thread). A timer on that thread closes every message box, noting
' its text in Meldungen, and confirms the folder dialog with the folder set before it opened.
Friend Class Oberflaeche
    Public Shared ReadOnly Meldungen As New List(Of String)
    Private Shared ReadOnly fehler As New List(Of Exception)
    Private Shared ReadOnly gesehen As New HashSet(Of Form)
    Private Shared ziel As Control

    ' Starts the UI thread on first use (not in a Shared Sub New: the thread reads these fields).
    Private Shared Sub starten()
        If ziel IsNot Nothing Then Return
        Dim bereit As New ManualResetEvent(False)
        Dim thr As New Thread(Sub()
                                  AddHandler Application.ThreadException, Sub(s, e) fehler.Add(e.Exception)
                                  ziel = New Control()
                                  ziel.CreateControl()
                                  Dim h As IntPtr = ziel.Handle
                                  Dim tmr As New Windows.Forms.Timer With {.Interval = 100}
                                  AddHandler tmr.Tick, AddressOf dialogeSchliessen
                                  tmr.Start()
                                  bereit.Set()
                                  Application.Run()
                              End Sub) With {.IsBackground = True}
        thr.SetApartmentState(ApartmentState.STA)
        thr.Start()
        bereit.WaitOne()
    End Sub

    Private Shared Sub dialogeSchliessen(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If gesehen.Contains(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                gesehen.Add(f)
                SyncLock Meldungen
                    Meldungen.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                End SyncLock
                f.Invoke(New MethodInvoker(AddressOf f.Close))
            ElseIf f.Text = "Browse For Folder" Then
                gesehen.Add(f)
                f.Invoke(New MethodInvoker(AddressOf f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick))
            End If
        Next
    End Sub

    ' Runs the steps on the UI thread; an exception there, or one that a handler threw, fails the test.
    Public Shared Sub Ausfuehren(ByVal schritte As Action)
        Dim ausnahme As Exception = Nothing
        starten()
        Meldungen.Clear()
        ziel.Invoke(New MethodInvoker(Sub()
                                          Try
                                              schritte()
                                          Catch ex As Exception
                                              ausnahme = ex
                                          Finally
                                              For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                  f.Dispose()
                                              Next
                                          End Try
                                      End Sub))
        If ausnahme Is Nothing And fehler.Count > 0 Then ausnahme = fehler(0)
        fehler.Clear()
        If ausnahme IsNot Nothing Then ExceptionDispatchInfo.Capture(ausnahme).Throw()
    End Sub

    ' Waits on the UI thread, which goes on handling its messages.
    Public Shared Sub Bis(ByVal bedingung As Func(Of Boolean), Optional ByVal iSekunden As Integer = 30)
        Dim dtmEnde As Date = Now.AddSeconds(iSekunden)
        Do Until bedingung()
            If Now > dtmEnde Then Throw New TimeoutException("Bedingung nicht erreicht")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ' Waits for the next message box and gives its text.
    Public Shared Function Meldung() As String
        Bis(Function() Meldungen.Count > 0)
        SyncLock Meldungen
            Meldung = Meldungen(0)
            Meldungen.RemoveAt(0)
        End SyncLock
    End Function

    ' Calls a form's private event handler, as the control's event would.
    Public Shared Sub Handler(ByVal form As Object, ByVal sName As String, ByVal sender As Object, ByVal e As EventArgs)
        form.GetType().GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {sender, e})
    End Sub
End Class
