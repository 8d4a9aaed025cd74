' Pauses or restarts a whole process by acting on each of its threads in turn. For each thread it
' opens a handle with suspend/resume access, calls SuspendThread or ResumeThread, and closes the
' handle. Windows counts suspensions per thread, so a thread suspended twice needs two
' ResumeProcess calls before it runs again. Threads that cannot be opened are skipped without an
' error.
Imports System.Runtime.InteropServices
Imports System

Public Class ProsessSuspenderResumer
    ''' <summary>
    ''' Bit flags for OpenThread. Only SUSPEND_RESUME is requested here.
    ''' </summary>
    Public Enum ThreadAccess As Integer
        TERMINATE = (&H1)
        SUSPEND_RESUME = (&H2)
        GET_CONTEXT = (&H8)
        SET_CONTEXT = (&H10)
        SET_INFORMATION = (&H20)
        QUERY_INFORMATION = (&H40)
        SET_THREAD_TOKEN = (&H80)
        IMPERSONATE = (&H100)
        DIRECT_IMPERSONATION = (&H200)
    End Enum

    Public Declare Function OpenThread Lib "kernel32.dll" (ByVal dwDesiredAccess As ThreadAccess, ByVal bInheritHandle As Boolean, ByVal dwThreadId As UInteger) As IntPtr

    Public Declare Function SuspendThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInteger

    Public Declare Function ResumeThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInteger


    Public Declare Function CloseHandle Lib "kernel32.dll" (ByVal hHandle As IntPtr) As Boolean


    Public Shared Sub ResumeProcess(ByVal process As Process)
        Dim thread As ProcessThread
        Dim threadHandle As IntPtr
        For Each thread In process.Threads

            threadHandle = ProsessSuspenderResumer.OpenThread(ThreadAccess.SUSPEND_RESUME, False, thread.Id)

            If threadHandle <> IntPtr.Zero Then

                ' The returned previous suspend count is ignored, so a failed resume is not
                ' detected.
                ProsessSuspenderResumer.ResumeThread(threadHandle)

                ProsessSuspenderResumer.CloseHandle(threadHandle)
            End If
        Next
    End Sub


    Public Shared Sub SuspendProcess(ByVal process As Process)
        Dim thread As ProcessThread
        Dim threadHandle As IntPtr
        For Each thread In process.Threads

            threadHandle = ProsessSuspenderResumer.OpenThread(ThreadAccess.SUSPEND_RESUME, False, thread.Id)

            If threadHandle <> IntPtr.Zero Then

                ProsessSuspenderResumer.SuspendThread(threadHandle)

                ' The handle is closed right after each call, so no handle is kept between calls.
                ProsessSuspenderResumer.CloseHandle(threadHandle)
            End If
        Next
    End Sub
End Class
