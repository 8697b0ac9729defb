Option Strict On

Imports System.IO
Imports Microsoft.VisualBasic
Imports JalsaTro.BaseUtil
Imports System.Security.Cryptography

Namespace BaseUtil
Public Class File

    ''' <summary>
    ''' Routes System.Diagnostics.Trace output into TraceFileName between Open and Close. It does
    ''' this by adding its listener to the shared, process-wide Trace.Listeners collection. Dispose
    ''' calls Close.
    ''' </summary>
    Public Class DebugToFile
        Implements IDisposable

        Public TraceFileName As String
        Public Const TRACE_NAME As String = "DebugTraceFile"
        ''' <summary>
        ''' Created lazily in Open under the name TRACE_NAME. It stays Nothing until the first Open.
        ''' </summary>
        Private m_newTrace As System.Diagnostics.TextWriterTraceListener

        Public Sub New(ByVal file As String)
            Me.TraceFileName = file
        End Sub

        Public Sub Open()
            ' Reusing the existing listener keeps repeated Open calls from creating a second
            ' writer on the same file.
            If IsNothing(m_newTrace) Then
                Me.m_newTrace = New System.Diagnostics.TextWriterTraceListener(Me.TraceFileName, DebugToFile.TRACE_NAME)
            End If

            ' The Contains check stops a second Open from registering the listener twice, which
            ' would write every trace line twice.
            If Not System.Diagnostics.Trace.Listeners.Contains(Me.m_newTrace) Then
                System.Diagnostics.Trace.Listeners.Add(Me.m_newTrace)
            End If
        End Sub


        Public Sub Close()
            If Not IsNothing(Me.m_newTrace) Then
                ' Disposing flushes and closes the file writer before the listener is taken out of
                ' the shared collection.
                Me.m_newTrace.Dispose()
            End If

            If System.Diagnostics.Trace.Listeners.Contains(Me.m_newTrace) Then
                System.Diagnostics.Trace.Listeners.Remove(Me.m_newTrace)
            End If

        End Sub

        Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' disposedValue lets Close run at most once through Dispose, whatever the number of
            ' Dispose calls.
            If Not Me.disposedValue Then
                If disposing Then
                    Me.Close()
                End If
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
            Dispose(True)
            ' No finalizer is declared here, so this only keeps the standard Dispose pattern.
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

    ' 日付+通番への名称変更
    Public Shared Function GetRotateFileNameWithDate(ByVal fileFullPath As String, _
                                                     ByVal dateTime As Date) As String


        ' Builds the directory, then the base name plus a 14-digit yyyyMMddHHmmss stamp, then the
        ' extension. GetRotateFileNameWithNumber then adds a counter if that name is already
        ' taken.
        Dim strDir As String
        Dim strFileName As String
        Dim strExt As String
        Dim strFileRotateFullPath As String

        ' 引数チェック
        If dateTime = Nothing Then
            ' A Date compared with Nothing means Date.MinValue, so an unset date falls back to the
            ' current local time.
            dateTime = Now
        End If

        strDir = System.IO.Path.GetDirectoryName(fileFullPath)
        If Not strDir.EndsWith(Path.DirectorySeparatorChar) Then
            strDir = strDir & Path.DirectorySeparatorChar
        End If

        strFileName = System.IO.Path.GetFileNameWithoutExtension(fileFullPath)
        strExt = System.IO.Path.GetExtension(fileFullPath)

        strFileRotateFullPath = ""
        strFileRotateFullPath = strFileRotateFullPath & strDir
        strFileRotateFullPath = strFileRotateFullPath & strFileName
        ' Example: "app.log" becomes "app" + the 14-digit stamp + ".log". Two calls in the same
        ' second produce the same stamped name, and the numbering step then tells them apart.
        strFileRotateFullPath = strFileRotateFullPath & Format(dateTime, "yyyyMMddHHmmss")
        strFileRotateFullPath = strFileRotateFullPath & strExt

        strFileRotateFullPath = File.GetRotateFileNameWithNumber(strFileRotateFullPath)

        Return strFileRotateFullPath

    End Function

    ' 通番による保管
    Public Shared Function GetRotateFileNameWithNumber(ByVal fileFullPath As String) As String
        ' Returns fileFullPath unchanged if no file exists there. Otherwise it returns the first
        ' name of the form name(NNNNNNNNNN).ext that is not on disk. It only checks for existence
        ' and creates nothing.
        Dim strDir As String
        Dim strFileName As String
        Dim strExt As String
        Dim strFileRotateFullPath As String

        strDir = System.IO.Path.GetDirectoryName(fileFullPath)
        If Not strDir.EndsWith(Path.DirectorySeparatorChar) Then
            strDir = strDir & Path.DirectorySeparatorChar
        End If

        strFileName = System.IO.Path.GetFileNameWithoutExtension(fileFullPath)
        strExt = System.IO.Path.GetExtension(fileFullPath)

        ' This default stays in place when the target file does not exist yet.
        strFileRotateFullPath = fileFullPath

        If My.Computer.FileSystem.FileExists(fileFullPath) Then
            Dim intRotationFileNumber As Integer = 1

            While True
                Dim strRotationFileName As String
                strRotationFileName = ""

                strRotationFileName = strRotationFileName & strDir
                strRotationFileName = strRotationFileName & strFileName
                ' The counter is zero-padded to ten digits. If "app.log" exists, the loop tries
                ' "app(0000000001).log", then "app(0000000002).log", and so on.
                strRotationFileName = strRotationFileName & "(" & Format(intRotationFileNumber, "0000000000") & ")"
                strRotationFileName = strRotationFileName & strExt

                ' The lowest free number wins. If a lower-numbered file was deleted, its number is
                ' reused before any higher one.
                If Not My.Computer.FileSystem.FileExists(strRotationFileName) Then
                    strFileRotateFullPath = strRotationFileName
                    Exit While
                End If

                intRotationFileNumber = intRotationFileNumber + 1
                If intRotationFileNumber > Int32.MaxValue Then
                    Exit While
                End If
            End While
        End If

        Return strFileRotateFullPath
    End Function


    ' ディレクトリセパレータのついたディレクトリを返す
    Public Shared Function GetDirectoryWithSeparatpr(ByVal directory As String) As String

        ' Appends a separator only when one is missing, so repeated calls are harmless. For
        ' example, "C:\tmp" becomes "C:\tmp\" and "C:\tmp\" stays the same.
        If directory.EndsWith(Path.DirectorySeparatorChar) = False Then
            directory = directory & Path.DirectorySeparatorChar
        End If

        Return directory
    End Function

    ' 絶対パスを返す
    Public Shared Function GetFullPath(ByVal path As String, Optional ByVal isAddLastSeparator As Boolean = True) As String

        Dim strWorkPath As String

        strWorkPath = ""

        If (File.IsFullPath(path) = False) Then
            ' A relative path is resolved against the application's directory
            ' (My.Application.Info.DirectoryPath), not the process's current directory. For
            ' example, "log" becomes that directory + "\log", plus a final separator by default.
            strWorkPath = GetDirectoryWithSeparatpr(My.Application.Info.DirectoryPath)
            strWorkPath = strWorkPath & path
        Else
            strWorkPath = path
        End If

        If isAddLastSeparator = True Then
            ' With the default True the result always ends with a separator, which suits callers
            ' that append file names directly.
            strWorkPath = File.GetDirectoryWithSeparatpr(strWorkPath)
        Else
            If strWorkPath.EndsWith(System.IO.Path.DirectorySeparatorChar) Then
                ' When isAddLastSeparator is False, exactly one trailing separator is removed.
                strWorkPath = Mid$(strWorkPath, 1, strWorkPath.Length - 1)
            End If
        End If

        Return strWorkPath
    End Function

    ' 絶対パスであるか？
    Public Shared Function IsFullPath(ByVal path As String) As Boolean
        Dim blnIsFull As Boolean

        blnIsFull = False

        ' Mid$ is 1-based. A path counts as absolute if characters 2-3 are ":\" (drive form, e.g.
        ' "C:\x") or it starts with "\\" (UNC form). Paths under three characters, such as "C:",
        ' and forms like "C:x" or "/x" return False.
        If path.Length >= 3 Then
            If Mid$(path, 2, 2) = ":\" Then
                blnIsFull = True
            ElseIf Mid$(path, 1, 2) = "\\" Then
                blnIsFull = True
            End If
        End If
        Return blnIsFull
    End Function

End Class
End Namespace
