' Stand-in for what the Windows host hands the app at launch and suspension
' (Windows.ApplicationModel, Windows.ApplicationModel.Activation).
Namespace Windows.ApplicationModel.Activation

    Public Enum ApplicationExecutionState
        NotRunning
        Terminated
    End Enum

    Public Class LaunchActivatedEventArgs
        Public Property Arguments As String
        Public Property PreviousExecutionState As ApplicationExecutionState
    End Class

End Namespace

Namespace Windows.ApplicationModel

    Public Class SuspendingEventArgs
        Public ReadOnly Property SuspendingOperation As New SuspendingOperation
    End Class

    Public Class SuspendingOperation

        Friend ReadOnly Deferral As New SuspendingDeferral

        Public Function GetDeferral() As SuspendingDeferral
            Return Deferral
        End Function

    End Class

    Public Class SuspendingDeferral

        Friend Completed As Boolean

        ''' <summary>
        ''' Only sets a flag for the stub's Run to read; nothing waits for it.
        ''' </summary>
        Public Sub Complete()
            Completed = True
        End Sub

    End Class

End Namespace
