' Takes snapshots of the files in a folder and compares two snapshots to report which files were
' deleted, changed or added. GetList scans Path with the WildCards patterns and FileSearchOption
' and builds one FileInfoEx per file, keyed by its full path. GetModify, or GetModifyWithSetting
' using the Has* fields, walks the old snapshot and then the new one. It returns a collection
' holding only the entries that differ, each tagged with a ModifyFlag. The flags are written onto
' the entries of the collections passed in, so those snapshots keep the flags afterwards.
Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.VisualBasic

Public Class FileModify
    Private m_strPath As String
    Private m_objFileSearchOption As FileIO.SearchOption = FileIO.SearchOption.SearchTopLevelOnly

    Public WildCards As New List(Of String)
    ''' <summary>
    ''' These three flags start as False, so GetModifyWithSetting reports nothing until they are
    ''' set, whereas the shared GetModify defaults each one to True.
    ''' </summary>
    Public HasDelete As Boolean
    Public HasChange As Boolean
    Public HasAdd As Boolean

    Public Property Path() As String
        Get
            Return m_strPath
        End Get
        Set(ByVal Value As String)
            ' Adds a trailing separator so that "C:\data" is stored as "C:\data\", and a path that
            ' already ends in one is not given a second.
            If Not Value.EndsWith(System.IO.Path.DirectorySeparatorChar) Then
                Value += System.IO.Path.DirectorySeparatorChar
            End If
            m_strPath = Value
        End Set
    End Property
    Public Property FileSearchOption() As FileIO.SearchOption
        Get
            Return m_objFileSearchOption
        End Get
        Set(ByVal Value As FileIO.SearchOption)
            m_objFileSearchOption = Value
        End Set
    End Property

    Public Function GetList() As FileInfoCollection
        Dim arrFiles As ReadOnlyCollection(Of String)
        ' The keys are the full paths returned here, so two snapshots match file by file only if
        ' both were taken with the same Path string.
        arrFiles = My.Computer.FileSystem.GetFiles(Me.Path, Me.FileSearchOption, WildCards.ToArray)

        Dim dicFiles As New Dictionary(Of String, FileInfoEx)
        For Each strFile As String In arrFiles
            dicFiles.Add(strFile, New FileInfoEx(strFile))
        Next
        Return New FileInfoCollection(dicFiles)
    End Function
    Public Function GetModifyWithSetting(ByVal colOld As FileInfoCollection, ByVal colNew As FileInfoCollection) As FileInfoCollection
        Return GetModify(colOld, colNew, Me.HasDelete, Me.HasChange, Me.HasAdd)
    End Function

    Public Shared Function GetModify(ByVal colOld As FileInfoCollection, ByVal colNew As FileInfoCollection, Optional ByVal hasDelete As Boolean = True, Optional ByVal hasChange As Boolean = True, Optional ByVal hasAdd As Boolean = True) As FileInfoCollection
        Dim dic As New Dictionary(Of String, FileInfoEx)
        For Each strKey As String In colOld.FileInfo.Keys
            If Not colNew.FileInfo.ContainsKey(strKey) Then
                If hasDelete Then
                    colOld.FileInfo.Item(strKey).Modify = FileInfoEx.ModifyFlag.FileDelete
                    dic.Add(strKey, colOld.FileInfo.Item(strKey))
                End If
            ElseIf colNew.FileInfo.Item(strKey).Modify = FileInfoEx.ModifyFlag.FileInformationCreateError Then

                ' A file that is still listed but whose details could not be read in the new
                ' snapshot is reported as deleted, using its old entry.
                If hasDelete Then
                    colOld.FileInfo.Item(strKey).Modify = FileInfoEx.ModifyFlag.FileDelete
                    dic.Add(strKey, colOld.FileInfo.Item(strKey))
                End If
            ElseIf colOld.FileInfo.Item(strKey).LastWriteTime <> colNew.FileInfo.Item(strKey).LastWriteTime Then
                ' Only LastWriteTime is compared, so a change in size with an unchanged timestamp
                ' is not reported. The new entry is returned, so the caller sees the current
                ' values.
                If hasChange Then
                    colNew.FileInfo.Item(strKey).Modify = FileInfoEx.ModifyFlag.FileModify
                    dic.Add(strKey, colNew.FileInfo.Item(strKey))
                End If
            End If
        Next
        For Each strKey As String In colNew.FileInfo.Keys
            ' Only entries still marked NoCheck are considered, so a new file whose details failed
            ' to load is never reported as added.
            If colNew.FileInfo.Item(strKey).Modify = FileInfoEx.ModifyFlag.NoCheck Then
                If Not colOld.FileInfo.ContainsKey(strKey) Then
                    If hasAdd Then
                        colNew.FileInfo.Item(strKey).Modify = FileInfoEx.ModifyFlag.FileNew
                        dic.Add(strKey, colNew.FileInfo.Item(strKey))
                    End If
                End If
            End If
        Next
        Return New FileInfoCollection(dic)
    End Function

    Public Class FileInfoCollection
        Public FileInfo As Dictionary(Of String, FileInfoEx)
        Public Sub New(ByVal filesInfo As Dictionary(Of String, FileInfoEx))
            ' Stores the dictionary reference it is given rather than a copy.
            Me.FileInfo = filesInfo
        End Sub
    End Class
    Public Class FileInfoEx
        Public FullPath As String
        Public LastAccessTime As Date
        Public LastWriteTime As Date
        Public Length As Long
        Public Modify As ModifyFlag
        Public Enum ModifyFlag
            NoCheck
            FileNew
            FileModify
            FileDelete
            FileInformationCreateError
        End Enum
        Private m_datInfoDate As Date
        Public ReadOnly Property InfoDate() As Date
            Get
                Return m_datInfoDate
            End Get
        End Property
        Public Sub New(ByVal sFile As String)
            Try
                ' Set before the file is read, so InfoDate holds the snapshot time even when
                ' reading fails.
                m_datInfoDate = Now
                Modify = ModifyFlag.NoCheck
                Dim file As FileInfo = My.Computer.FileSystem.GetFileInfo(sFile)
                Me.FullPath = sFile
                Me.LastAccessTime = file.LastAccessTime
                Me.LastWriteTime = file.LastWriteTime
                Me.Length = file.Length
            Catch ex As Exception
                ' On failure, FullPath stays Nothing and the dates and Length keep their default
                ' values. GetModify relies on this flag rather than on those fields.
                Modify = ModifyFlag.FileInformationCreateError
            End Try
        End Sub
    End Class
End Class
