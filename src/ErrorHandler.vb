' Shows error and warning boxes and logs timestamped lines to one temp-folder file. Both message
' methods show a box, then pass text to LogException or Log; every path ends in Log(String), which
' adds the time and writes through one shared writer opened on first use. Lines may stay buffered
' until CloseLogger flushes and closes it.
Option Strict On
Option Explicit On

Imports System
Imports System.IO
Imports System.Diagnostics
Imports System.Reflection
Imports System.Windows.Forms

Module ErrorHandler

    ''' <summary>
    ''' Fixed once at module initialization, so every entry of the run goes to this path.
    ''' </summary>
    Private logFilePath As String = Path.GetTempPath & "NUC_" & String.Format("{0:yyyyMMdd_HHss}.log", Now)
    Private m_streamWriter As StreamWriter

    Public Sub ShowExceptionMessage(ByVal message As String, _
                                    ByVal ex As Exception, _
                                    Optional ByVal writeToLog As Boolean = True, _
                                    Optional ByVal append As Boolean = True)
        message = "Exception occured: " & vbCrLf & message & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
        MessageBox.Show(message, _
                        Application.ProductName, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
        If writeToLog Then LogException(message, ex)
    End Sub

    Public Sub ShowWarningMessage(ByVal message As String, _
                                  Optional ByVal writeToLog As Boolean = True, _
                                  Optional ByVal append As Boolean = True)

        message = "FYI:" & vbCrLf & message
        MessageBox.Show(message, _
                        Application.ProductName, _
                        MessageBoxButtons.OK)

        If writeToLog Then Log(message, append)

    End Sub

    Public Sub LogException(ByVal message As String, ByVal ex As Exception)
        Try
            Dim trace As New StackTrace(ex, True)
            ' The last frame is the outermost one in the exception's trace; an exception never
            ' thrown has no frames, so this fails and the catch path logs the full text instead.
            Dim fileName As String = trace.GetFrame(trace.FrameCount - 1).GetFileName
            Dim lineNumber As Integer = trace.GetFrame(trace.FrameCount - 1).GetFileLineNumber
            message = "Exception occured in File(s): " & fileName & _
                    "Line Number: " & lineNumber.ToString & _
                    vbCrLf & "Error Message: " & ex.Message
        Catch ex2 As Exception
            message = "Exception occured while: " & vbCrLf & message & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
        End Try
        Log(message)

    End Sub

    Public Sub Log(ByVal ParamArray messages() As Object)
        Dim message As String = String.Empty
        ' Each item gets a trailing space and Nothing becomes empty text, so Log("a", 1, "b")
        ' writes "a 1 b ".
        For counter As Integer = 0 To messages.Length - 1
            message += Convert.ToString(messages(counter)) & " "
        Next
        Log(message)
    End Sub

    Public Sub Log(ByVal message As String, Optional ByVal append As Boolean = True)
        ' Closing and clearing the writer makes logWriter reopen the path, and a new StreamWriter
        ' overwrites it, so earlier entries are lost.
        If Not append Then
            If m_streamWriter IsNot Nothing Then m_streamWriter.Close()
            m_streamWriter = Nothing
        End If
        message = String.Format("[{0:yyy/MM/dd HH:mm:ss.fff}]: ", DateTime.Now) & message
        logWriter.WriteLine(message)

        Debug.WriteLine(message)
    End Sub

    Private ReadOnly Property logWriter As StreamWriter
        Get
            If m_streamWriter Is Nothing Then
                m_streamWriter = New StreamWriter(logFilePath)
            End If
            Return m_streamWriter
        End Get
    End Property

    Public Sub CloseLogger()
        ' The field, not logWriter: a call before any entry must not create the file.
        If m_streamWriter IsNot Nothing Then
            logWriter.Flush()
            logWriter.Close()
            logWriter.Dispose()
            ' Cleared so a later Log reopens the file, which starts it over empty.
            m_streamWriter = Nothing
        End If
    End Sub

End Module
