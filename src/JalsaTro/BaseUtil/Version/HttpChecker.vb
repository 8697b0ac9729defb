' Compares a version description stored beside the application with one downloaded from a URL, and
' decides by their timestamps whether an update exists. Refresh must run before LocalVersion,
' RemoteVersion or HasUpdate are read, because it alone fills both cached fields.
Imports System

Namespace BaseUtil.Version
''' <summary>
''' 通过Http更新的版本
''' </summary>
''' <remarks></remarks>
Public Class HttpChecker
    Public VersionFileRemote As String = ""
    Public VersionFile As String = "Version"

    Public ReadOnly Property VersionFileLocal() As String
        Get
            Dim dir As String = My.Application.Info.DirectoryPath
            dir = File.GetDirectoryWithSeparatpr(dir)
            ' The two parts are joined by plain concatenation, so the path returned for dir must
            ' already end with its separator.
            Return dir + VersionFile
        End Get
    End Property

    Private m_LocalVersion As VersionInfo
    Public ReadOnly Property LocalVersion() As VersionInfo
        Get
            Return m_LocalVersion
        End Get
    End Property

    Private m_RemoteVersion As VersionInfo
    Public ReadOnly Property RemoteVersion() As VersionInfo
        Get
            Return m_RemoteVersion
        End Get
    End Property

    Public ReadOnly Property HasUpdate() As Boolean
        Get
            ' Only the Update timestamps decide this. The Version strings are never compared, and
            ' equal timestamps count as no update.
            If m_LocalVersion.Update < RemoteVersion.Update Then Return True
            Return False
        End Get
    End Property


    Public Sub New(ByVal _VersionFileRemote As String)
        VersionFileRemote = _VersionFileRemote
    End Sub
    Public Sub Refresh()
        m_LocalVersion = VersionInfo.FromFile(VersionFileLocal)
        m_RemoteVersion = VersionInfo.FromHttp(VersionFileRemote)
    End Sub
End Class
End Namespace
