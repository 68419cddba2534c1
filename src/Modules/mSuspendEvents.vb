' Pauses and resumes object-modified event handling by tearing down and re-registering it.
Namespace Modules
Module MSuspendEvents

    Public Sub SuspendObjectModified()
        mEventObjectModified.EventDeInit()
    End Sub

    Public Sub ReActivateObjectModifed()
        mEventObjectModified.EventInit()
    End Sub

End Module
End Namespace
