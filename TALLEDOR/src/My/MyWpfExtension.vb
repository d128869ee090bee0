' Supplies the My.Application, My.Computer, My.User, My.Log and My.Windows shortcuts for a WPF
' project. Application casts the running WPF Application to TALLEDOR_DEMO.Application. Computer,
' User, Log and Windows each hand out an object from a ThreadSafeObjectProvider, which builds it
' on first request and keeps one per thread. The nested MyWindows class holds one default instance
' of each window type. Every getter passes its backing field through Create__Instance__, which
' builds the window on first read, and every setter accepts only Nothing, which clears the field
' so the next read builds a fresh window. A per-thread table of types under construction stops a
' window's constructor from reaching its own default instance.
Option Strict On
Option Explicit On

Namespace My
''' <summary>
''' HideModuleName lets callers write My.Computer or My.Windows without naming MyWpfExtension; the
''' members are reached through the enclosing My namespace.
''' </summary>
<Global.Microsoft.VisualBasic.HideModuleName()>
Module MyWpfExtension
    ''' <summary>
    ''' Returns the current WPF Application
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend ReadOnly Property Application() As Global.TALLEDOR_DEMO.Application
        Get
            ' CType throws InvalidCastException if the running Application is not a
            ' TALLEDOR_DEMO.Application. It returns Nothing when no WPF Application exists yet, for
            ' example before startup or in a test host.
            Return CType(Global.System.Windows.Application.Current, Global.TALLEDOR_DEMO.Application)
        End Get
    End Property

    ''' <summary>
    ''' The provider is created once, with the module, but the Computer object it wraps is not:
    ''' GetInstance builds that lazily on the calling thread.
    ''' </summary>
    Private s_Computer As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.Computer)
    ''' <summary>
    ''' Returns information about the host computer.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend ReadOnly Property Computer() As Global.Microsoft.VisualBasic.Devices.Computer
        Get
            ' Two threads reading Computer get two distinct objects, because the provider keeps
            ' its instance per thread.
            Return s_Computer.GetInstance()
        End Get
    End Property

    Private s_User As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.User)
    ''' <summary>
    ''' Returns information for the current user.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend ReadOnly Property User() As Global.Microsoft.VisualBasic.ApplicationServices.User
        Get
            ' As with Computer, the User object is built on first read and kept per thread, so
            ' callers on different threads never share one instance.
            Return s_User.GetInstance()
        End Get
    End Property

    Private s_Log As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.Log)
    ''' <summary>
    ''' Returns application log object.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend ReadOnly Property Log() As Global.Microsoft.VisualBasic.Logging.Log
        Get
            ' A thread that never reads Log creates no Log object; the first read on a thread
            ' builds one for that thread only.
            Return s_Log.GetInstance()
        End Get
    End Property

    Private s_Windows As New ThreadSafeObjectProvider(Of MyWindows)
    ''' <summary>
    ''' Returns a collection of the application's windows.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend ReadOnly Property Windows() As MyWindows
        <Global.System.Diagnostics.DebuggerHidden()> _
        Get
            ' Default windows are therefore per thread too. Another thread gets its own MyWindows
            ' with empty fields, so it never sees the windows created through My.Windows on the UI
            ' thread.
            Return s_Windows.GetInstance()
        End Get
    End Property

    ''' <summary>
    ''' Holds the default instance of each window. The constructor, Equals, GetHashCode, GetType and
    ''' ToString are hidden from the editor, so only the window properties show in IntelliSense.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Friend NotInheritable Class MyWindows
        ''' <summary>
        ''' Returns instance unchanged when it is already set; otherwise it constructs a new T.
        ''' Callers store the result back into their backing field, so a window is built only on the
        ''' first read after its field is Nothing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerHidden()> _
        Private Shared Function Create__Instance__(Of T As {New, Global.System.Windows.Window})(ByVal instance As T) As T
            If instance Is Nothing Then
                If s_WindowBeingCreated IsNot Nothing Then
                    ' A key here means T's constructor is still running on this thread and has
                    ' read its own property while the field is still Nothing. Example: if
                    ' MainWindow's constructor reads My.Windows.MainWindow, m_MainWindow is
                    ' Nothing and the MainWindow key is present, so this throws. Reading
                    ' My.Windows.Intro from there is allowed, since it only adds the Intro key.
                    If s_WindowBeingCreated.ContainsKey(GetType(T)) Then
                        Throw New InvalidOperationException("The window cannot be accessed via My.Windows from the Window constructor.")
                    End If
                Else
                    ' The field is ThreadStatic, so each thread starts with Nothing here and
                    ' builds its own table on its first window creation.
                    s_WindowBeingCreated = New Hashtable
                End If
                ' The stored value is unused; only the presence of the type as a key matters.
                ' Nested creation of different types leaves several keys in the table at once.
                s_WindowBeingCreated.Add(GetType(T), Nothing)

                ' The constructor runs here. The caller's backing field is only assigned after it
                ' returns. The entry is removed afterwards, even when the constructor throws, so the
                ' window can be created again.
                Try
                    Return New T
                Finally
                    s_WindowBeingCreated.Remove(GetType(T))
                End Try
            Else
                Return instance
            End If
        End Function

        ''' <summary>
        ''' Only clears the caller's field through ByRef. The window itself is not closed or
        ''' otherwise touched here, and the next read of the property builds a new instance.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerHidden()> _
        Private Sub Dispose__Instance__(Of T As Global.System.Windows.Window)(ByRef instance As T)
            instance = Nothing
        End Sub

        ''' <summary>
        ''' Keyed by window type, it holds the types whose constructors are running on the current
        ''' thread. Being ThreadStatic, it keeps creations on separate threads from tripping each
        ''' other's check.
        ''' </summary>
        <Global.System.ThreadStatic()> _
        Private Shared s_WindowBeingCreated As Hashtable

        <Global.System.Diagnostics.DebuggerHidden()> _
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Equals, GetHashCode and ToString only defer to Object; they exist to carry the
        ''' EditorBrowsable attribute that hides them.
        ''' </summary>
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        Public Overrides Function Equals(ByVal o As Object) As Boolean
            Return MyBase.Equals(o)
        End Function
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode
        End Function
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        Friend Overloads Function [GetType]() As Global.System.Type
            ' Because MyWindows is NotInheritable, this fixed result always matches the object's
            ' runtime type.
            Return GetType(MyWindows)
        End Function
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        Public Overrides Function ToString() As String
            Return MyBase.ToString
        End Function


        ''' <summary>
        ''' Every window property below follows this pattern: the getter builds the window on demand
        ''' and caches it, and the setter accepts only Nothing or the current value.
        ''' </summary>
        Public Property AuditConcluding() As AuditConcluding
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                ' The assignment back to the field is what caches the new window; without it, each
                ' read would construct another one.
                Me.m_AuditConcluding = Create__Instance__(Of AuditConcluding)(Me.m_AuditConcluding)
                Return Me.m_AuditConcluding
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As AuditConcluding)
                ' Assigning the current value is a no-op. This also covers setting Nothing when
                ' the field is already Nothing.
                If value Is Me.m_AuditConcluding Then
                    Return
                Else
                    ' Any other non-Nothing value, even another AuditConcluding, is refused, so
                    ' the setter alone cannot swap in a window built elsewhere.
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    ' Example: after My.Windows.AuditConcluding = Nothing the field is Nothing,
                    ' and the next read of AuditConcluding constructs a fresh window.
                    Me.Dispose__Instance__(Of AuditConcluding)(Me.m_AuditConcluding)
                End If
            End Set
        End Property
        ''' <summary>
        ''' The field is public, though hidden from the editor. Writing it directly bypasses the
        ''' setter's Nothing-only check, and the getter then returns whatever was stored.
        ''' </summary>
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_AuditConcluding As AuditConcluding

        ''' <summary>
        ''' Same get-or-create and Nothing-only set pattern as AuditConcluding, with
        ''' m_AuditExecution as the cache.
        ''' </summary>
        Public Property AuditExecution() As AuditExecution
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_AuditExecution = Create__Instance__(Of AuditExecution)(Me.m_AuditExecution)
                Return Me.m_AuditExecution
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As AuditExecution)
                If value Is Me.m_AuditExecution Then
                    Return
                Else
                    ' Passing an AuditExecution other than the cached one throws, while Nothing
                    ' falls through to clearing the field.
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of AuditExecution)(Me.m_AuditExecution)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_AuditExecution As AuditExecution

        ''' <summary>
        ''' The getter builds AuditFileEngagement on first read; the setter clears it only when
        ''' given Nothing.
        ''' </summary>
        Public Property AuditFileEngagement() As AuditFileEngagement
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_AuditFileEngagement = Create__Instance__(Of AuditFileEngagement)(Me.m_AuditFileEngagement)
                Return Me.m_AuditFileEngagement
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As AuditFileEngagement)
                If value Is Me.m_AuditFileEngagement Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of AuditFileEngagement)(Me.m_AuditFileEngagement)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_AuditFileEngagement As AuditFileEngagement

        ''' <summary>
        ''' Same lazy pattern. A read from inside AuditLearning's own constructor throws
        ''' InvalidOperationException through Create__Instance__.
        ''' </summary>
        Public Property AuditLearning() As AuditLearning
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_AuditLearning = Create__Instance__(Of AuditLearning)(Me.m_AuditLearning)
                Return Me.m_AuditLearning
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As AuditLearning)
                If value Is Me.m_AuditLearning Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of AuditLearning)(Me.m_AuditLearning)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_AuditLearning As AuditLearning

        ''' <summary>
        ''' The getter builds AuditPreEngagement with its parameterless constructor the first time
        ''' m_AuditPreEngagement is Nothing.
        ''' </summary>
        Public Property AuditPreEngagement() As AuditPreEngagement
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_AuditPreEngagement = Create__Instance__(Of AuditPreEngagement)(Me.m_AuditPreEngagement)
                Return Me.m_AuditPreEngagement
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As AuditPreEngagement)
                If value Is Me.m_AuditPreEngagement Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of AuditPreEngagement)(Me.m_AuditPreEngagement)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_AuditPreEngagement As AuditPreEngagement

        ''' <summary>
        ''' The type getdemodetails must be a Window with a public parameterless constructor, or the
        ''' call to Create__Instance__ would not compile.
        ''' </summary>
        Public Property getdemodetails() As getdemodetails
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_getdemodetails = Create__Instance__(Of getdemodetails)(Me.m_getdemodetails)
                Return Me.m_getdemodetails
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As getdemodetails)
                If value Is Me.m_getdemodetails Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of getdemodetails)(Me.m_getdemodetails)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_getdemodetails As getdemodetails

        ''' <summary>
        ''' After Intro = Nothing, the old Intro object stays alive only as long as something else
        ''' still references it; this holder forgets it.
        ''' </summary>
        Public Property Intro() As Intro
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_Intro = Create__Instance__(Of Intro)(Me.m_Intro)
                Return Me.m_Intro
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As Intro)
                If value Is Me.m_Intro Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of Intro)(Me.m_Intro)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_Intro As Intro

        ''' <summary>
        ''' The same cache-and-clear rules apply to ISASearch through m_ISASearch.
        ''' </summary>
        Public Property ISASearch() As ISASearch
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_ISASearch = Create__Instance__(Of ISASearch)(Me.m_ISASearch)
                Return Me.m_ISASearch
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As ISASearch)
                If value Is Me.m_ISASearch Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of ISASearch)(Me.m_ISASearch)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_ISASearch As ISASearch

        ''' <summary>
        ''' MAF_Execution is built on first read and kept until the property is set to Nothing.
        ''' </summary>
        Public Property MAF_Execution() As MAF_Execution
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_MAF_Execution = Create__Instance__(Of MAF_Execution)(Me.m_MAF_Execution)
                Return Me.m_MAF_Execution
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As MAF_Execution)
                If value Is Me.m_MAF_Execution Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of MAF_Execution)(Me.m_MAF_Execution)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_MAF_Execution As MAF_Execution

        ''' <summary>
        ''' A setter call with the already cached MAF_Pre returns at once without clearing anything.
        ''' </summary>
        Public Property MAF_Pre() As MAF_Pre
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_MAF_Pre = Create__Instance__(Of MAF_Pre)(Me.m_MAF_Pre)
                Return Me.m_MAF_Pre
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As MAF_Pre)
                If value Is Me.m_MAF_Pre Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of MAF_Pre)(Me.m_MAF_Pre)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_MAF_Pre As MAF_Pre

        ''' <summary>
        ''' MAFConcluding follows the same pattern; its setter throws ArgumentException for any
        ''' other instance.
        ''' </summary>
        Public Property MAFConcluding() As MAFConcluding
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_MAFConcluding = Create__Instance__(Of MAFConcluding)(Me.m_MAFConcluding)
                Return Me.m_MAFConcluding
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As MAFConcluding)
                If value Is Me.m_MAFConcluding Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of MAFConcluding)(Me.m_MAFConcluding)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_MAFConcluding As MAFConcluding

        ''' <summary>
        ''' Reading this from inside MainWindow's own constructor throws, through the check in
        ''' Create__Instance__.
        ''' </summary>
        Public Property MainWindow() As MainWindow
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_MainWindow = Create__Instance__(Of MainWindow)(Me.m_MainWindow)
                Return Me.m_MainWindow
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As MainWindow)
                If value Is Me.m_MainWindow Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of MainWindow)(Me.m_MainWindow)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_MainWindow As MainWindow

        ''' <summary>
        ''' The Quiz getter creates the window on the first read in this thread's MyWindows; later
        ''' reads return the same object.
        ''' </summary>
        Public Property Quiz() As Quiz
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_Quiz = Create__Instance__(Of Quiz)(Me.m_Quiz)
                Return Me.m_Quiz
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As Quiz)
                If value Is Me.m_Quiz Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of Quiz)(Me.m_Quiz)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_Quiz As Quiz

        ''' <summary>
        ''' The same pattern applies to runGame; its constructor runs inside the Try in
        ''' Create__Instance__, so a throwing constructor still removes its table key.
        ''' </summary>
        Public Property runGame() As runGame
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_runGame = Create__Instance__(Of runGame)(Me.m_runGame)
                Return Me.m_runGame
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As runGame)
                If value Is Me.m_runGame Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of runGame)(Me.m_runGame)
                End If
            End Set
        End Property
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_runGame As runGame

        ''' <summary>
        ''' Verification is the last property with the same get-or-create and Nothing-only set
        ''' rules.
        ''' </summary>
        Public Property Verification() As Verification
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Me.m_Verification = Create__Instance__(Of Verification)(Me.m_Verification)
                Return Me.m_Verification
            End Get
            <Global.System.Diagnostics.DebuggerHidden()> _
            Set(ByVal value As Verification)
                If value Is Me.m_Verification Then
                    Return
                Else
                    If value IsNot Nothing Then
                        Throw New ArgumentException("Property can only be set to Nothing")
                    End If
                    Me.Dispose__Instance__(Of Verification)(Me.m_Verification)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Like the other backing fields, this stays Nothing until the Verification property is
        ''' first read on this thread's MyWindows.
        ''' </summary>
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public m_Verification As Verification

    End Class

End Module
End Namespace
