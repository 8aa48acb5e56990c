' Lets worker threads reach Windows Forms controls on the thread that owns them. A shared
' registered form backs the shared Invoke, BeginInvoke and status members, which throw or return
' False when no form is set. Each instance helper checks InvokeRequired and, if needed, marshals a
' delegate that points back to itself through Form.Invoke. The second pass then runs on the UI
' thread and takes the direct branch, where properties and methods are reached by name through
' reflection.
Imports System.Threading
Imports System.Windows.Forms

Namespace Jallavik.Framework.UI
    Public Class clThreadSafeCalls
#Region "UIThreadMarshal"

        ''' <summary>
        ''' Shared by all callers; it must be set before the Invoke and BeginInvoke wrappers are
        ''' used, or they throw.
        ''' </summary>
        Private Shared fMainForm As Form = Nothing

        Public Shared Property MainForm() As Form
            Get
                Return fMainForm
            End Get
            Set(ByVal value As Form)
                fMainForm = value
            End Set
        End Property

        ''' <summary>
        ''' With no form registered this reports False, so callers that test it before invoking
        ''' simply run the work on their own thread.
        ''' </summary>
        Public Shared ReadOnly Property InvokeRequired() As Boolean
            Get
                If (MainForm Is Nothing) Then
                    Return False
                Else
                    Return MainForm.InvokeRequired
                End If
            End Get
        End Property

        Public Shared ReadOnly Property IsHandleCreated() As Boolean
            Get
                If (MainForm Is Nothing) Then
                    Return False
                Else
                    Return MainForm.IsHandleCreated
                End If
            End Get
        End Property

        ''' <summary>
        ''' Form.Invoke blocks until the delegate has run on the form's thread and returns the
        ''' delegate's return value.
        ''' </summary>
        Public Shared Function Invoke(ByVal delegateMethod As [Delegate]) As Object
            If (MainForm Is Nothing) Then Throw New Exception("No UI registered with UIThreadMarshal. Invoke is meaningless.")
            Return MainForm.Invoke(delegateMethod)
        End Function

        Public Shared Function Invoke(ByVal delegateMethod As [Delegate], ByVal ParamArray args As Object()) As Object
            If (MainForm Is Nothing) Then Throw New Exception("No UI registered with UIThreadMarshal. Invoke is meaningless.")
            Return MainForm.Invoke(delegateMethod, args)
        End Function

        ''' <summary>
        ''' Unlike Invoke, this returns at once with the IAsyncResult from Form.BeginInvoke and does
        ''' not wait for the delegate to run.
        ''' </summary>
        Public Shared Function BeginInvoke(ByVal delegateMethod As [Delegate]) As Object
            If (MainForm Is Nothing) Then Throw New Exception("No UI registered with UIThreadMarshal. BeginInvoke is meaningless.")
            Return MainForm.BeginInvoke(delegateMethod)
        End Function

        ''' <summary>
        ''' The current thread counts as the main one only if it is a live, foreground, non-pool STA
        ''' thread whose call stack contains the entry assembly's entry method, so every call costs
        ''' a stack walk.
        ''' </summary>
        Public Shared Function IsMainThread() As Boolean
            Dim boResult As Boolean = False
            Try
                If (Thread.CurrentThread.GetApartmentState = ApartmentState.STA) Then
                    If (Not Thread.CurrentThread.IsBackground) Then
                        If (Not Thread.CurrentThread.IsThreadPoolThread) Then
                            If (Thread.CurrentThread.IsAlive()) Then
                                Dim EntryMethod As Reflection.MethodInfo = Reflection.Assembly.GetEntryAssembly().EntryPoint
                                Dim stackTrace As Diagnostics.StackTrace = New Diagnostics.StackTrace
                                For Each sf As Diagnostics.StackFrame In stackTrace.GetFrames
                                    Dim current As System.Reflection.MethodBase = sf.GetMethod
                                    If (EntryMethod Is current) Then
                                        boResult = True
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any exception raised by these checks, for example while reading the stack or the
                ' entry assembly, makes the result False instead of propagating.
                boResult = False
            End Try
            Return boResult
        End Function
#End Region

        ''' <summary>
        ''' A call from a foreign thread re-enters this method through frm.Invoke, where
        ''' ctrl.InvokeRequired is False and the text is assigned directly. The control's thread is
        ''' tested but the form marshals, which assumes both share one UI thread.
        ''' </summary>
        Sub SetText(ByVal frm As Form, ByVal ctrl As Control, ByVal text As String)
            ' InvokeRequired required compares the thread ID of the 
            ' calling thread to the thread ID of the creating thread. 
            ' If these threads are different, it returns true. 
            If ctrl.InvokeRequired Then
                Dim d As New SetTextCallback(AddressOf SetText)
                frm.Invoke(d, New Object() {frm, ctrl, text})
            Else
                ctrl.Text = text
            End If
        End Sub

        Sub SetProperty(ByVal frm As Form, ByVal ctrl As Control, ByVal propertyname As String, ByVal value As Object)
            If ctrl.InvokeRequired Then
                Dim d As New SetPropertyCallback(AddressOf SetProperty)
                frm.Invoke(d, New Object() {frm, ctrl, propertyname, value})
            Else
                ' The property is found by name on the control's runtime type, so a name with no
                ' matching public property leaves GetProperty returning Nothing and makes SetValue
                ' throw.
                ctrl.GetType.GetProperty(propertyname).SetValue(ctrl, value, Nothing)
            End If
        End Sub

        Function GetProperty(ByVal frm As Form, ByVal ctrl As Control, ByVal propertyname As String) As Object
            If ctrl.InvokeRequired Then
                Dim d As New GetPropertyCallback(AddressOf GetProperty)
                ' The value read on the UI thread comes back to the caller as the return value of
                ' frm.Invoke.
                Return frm.Invoke(d, New Object() {frm, ctrl, propertyname})
            Else
                Return ctrl.GetType.GetProperty(propertyname).GetValue(ctrl, Nothing)
            End If
        End Function

        Sub SetObjectProperty(ByVal frm As Form, ByVal obj As Object, ByVal propertyname As String, ByVal value As Object)
            ' obj need not be a control, so the form's thread is the one tested and used.
            If frm.InvokeRequired Then
                Dim d As New SetObjectPropertyCallback(AddressOf SetObjectProperty)
                frm.Invoke(d, New Object() {frm, obj, propertyname, value})
            Else
                obj.GetType.GetProperty(propertyname).SetValue(obj, value, Nothing)
            End If
        End Sub

        Function GetObjectProperty(ByVal frm As Form, ByVal obj As Object, ByVal propertyname As String) As Object
            If frm.InvokeRequired Then
                Dim d As New GetObjectPropertyCallback(AddressOf GetObjectProperty)
                Return frm.Invoke(d, New Object() {frm, obj, propertyname})
            Else
                Return obj.GetType.GetProperty(propertyname).GetValue(obj, Nothing)
            End If
        End Function

        ''' <summary>
        ''' The target is chosen by name and by the runtime types of the arguments, so para {5, "x"}
        ''' looks for an overload taking (Integer, String).
        ''' </summary>
        Function InvokeSafeMethod1(ByVal frm As Form, ByVal obj As Object, ByVal methodname As String, ByVal ParamArray para() As Object) As Object
            If frm.InvokeRequired Then
                Dim d As New InvokeMethod1Callback(AddressOf InvokeSafeMethod1)
                ' The whole ParamArray goes in as one array element, so the re-entered call
                ' receives the same argument list.
                If Not para Is Nothing Then
                    Return frm.Invoke(d, New Object() {frm, obj, methodname, para})
                Else
                    Return frm.Invoke(d, New Object() {frm, obj, methodname, Nothing})
                End If
            Else
                'likely not possible to overload this method so:
                If para Is Nothing Then
                    Return obj.GetType.GetMethod(methodname, Type.EmptyTypes).Invoke(obj, Nothing)
                Else
                    'get the paramtypes for the overload:
                    Dim intLast As Integer = para.Length - 1
                    Dim paratypes(intLast) As Type
                    For i As Integer = 0 To intLast
                        Dim o As Object = para(i)
                        ' Each element must be non-Nothing, because its runtime type is read to
                        ' build the signature.
                        paratypes.SetValue(o.GetType, i)
                    Next

                    Return obj.GetType.GetMethod(methodname, paratypes).Invoke(obj, para)
                End If
            End If
        End Function

        ''' <summary>
        ''' The caller, not the form, decides whether marshalling is needed.
        ''' </summary>
        Function InvokeSafeMethod2(ByVal boInvokeRequired As Boolean, ByVal frm As Form, ByVal obj As Object, ByVal methodname As String, ByVal para() As Object) As Object
            If boInvokeRequired Then
                Dim d As New InvokeMethod2Callback(AddressOf InvokeSafeMethod2)
                If Not para Is Nothing Then
                    ' The re-entered call is passed False, so on the UI thread it takes the
                    ' reflective branch instead of marshalling again.
                    Return frm.Invoke(d, New Object() {False, frm, obj, methodname, para})
                Else
                    Return frm.Invoke(d, New Object() {False, frm, obj, methodname, Nothing})
                End If
            Else
                'likely not possible to overload this method so:
                If para Is Nothing Then
                    Return obj.GetType.GetMethod(methodname, Type.EmptyTypes).Invoke(obj, Nothing)
                Else
                    'get the paramtypes for the overload:
                    Dim intLast As Integer = para.Length - 1
                    Dim paratypes(intLast) As Type
                    For i As Integer = 0 To intLast
                        Dim o As Object = para(i)
                        paratypes.SetValue(o.GetType, i)
                    Next

                    Return obj.GetType.GetMethod(methodname, paratypes).Invoke(obj, para)
                End If
            End If
        End Function

        ''' <summary>
        ''' Each delegate matches the signature of the helper it points back to, which Form.Invoke
        ''' needs in order to bind the argument array.
        ''' </summary>
        Private Delegate Sub SetPropertyCallback(ByVal frm As Form, ByVal ctrl As Control, ByVal propertyname As String, ByVal value As Object)

        Private Delegate Function GetPropertyCallback(ByVal frm As Form, ByVal ctrl As Control, ByVal propertyname As String) As Object

        Private Delegate Sub SetObjectPropertyCallback(ByVal frm As Form, ByVal obj As Object, ByVal propertyname As String, ByVal value As Object)

        Private Delegate Function GetObjectPropertyCallback(ByVal frm As Form, ByVal obj As Object, ByVal propertyname As String) As Object

        Private Delegate Function InvokeMethod1Callback(ByVal frm As Form, ByVal obj As Object, ByVal methodname As String, ByVal para() As Object) As Object

        Private Delegate Function InvokeMethod2Callback(ByVal boInvokeRequired As Boolean, ByVal frm As Form, ByVal obj As Object, ByVal methodname As String, ByVal para() As Object) As Object

        Private Delegate Sub SetTextCallback(ByVal frm As Form, ByVal ctrl As Control, ByVal text As String)

    End Class
End Namespace
