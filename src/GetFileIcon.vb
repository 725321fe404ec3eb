Imports System.Runtime.InteropServices
Imports System.Drawing

Public Class GetFileIcon

    ''' <summary>
    ''' Parameters are positional: callers pass the path, an attribute value, the info structure by
    ''' reference, its byte size, then the request flags.
    ''' </summary>
    Private Declare Function SHGetFileInfo Lib "shell32.dll" Alias _
       "SHGetFileInfo" (ByVal p0 As String, ByVal p1 As Integer, _
           ByRef p2 As SHFILEINFO, ByVal p3 As Integer, _
           ByVal p4 As Integer) _
       As IntPtr
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    Const SHGFI_ICON As Integer = &H100
    Const SHGFI_SMALLICON As Integer = &H1
    Const SHGFI_LARGEICON As Integer = &H0

    Private u_iIconSeq = 0

    Private Enum SHGFI_FLAGS As Integer
        SHGFI_LARGEICON = &H0
        SHGFI_SMALLICON = &H1
        SHGFI_USEFILEATTRIBUTES = &H10
        SHGFI_ICON = &H100
    End Enum

    ''' <summary>
    ''' Mirrors the shell's SHFILEINFO layout, and the 260- and 80-character string buffers are
    ''' marshalled inline, so Marshal.SizeOf gives the full size the shell expects.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String

        ''' <summary>
        ''' Visual Basic structures cannot declare a parameterless constructor, so the unused flag
        ''' only forces every field to a known empty state before the call.
        ''' </summary>
        Public Sub New(ByVal bInit As Boolean)
            hIcon = IntPtr.Zero
            iIcon = 0
            dwAttributes = 0
            szDisplayName = ""
            szTypeName = ""
        End Sub
    End Structure


    Public Shared Function GetIcon(ByVal strPath As String, _
           ByVal bSmall As Boolean) As Drawing.Icon

        Try
            Dim udtFi As New SHFILEINFO(True)
            Dim iTotal As Integer = Marshal.SizeOf(udtFi)
            Dim uFlags As SHGFI_FLAGS
            ' Small gives &H100 Or &H1 Or &H10 = &H111 and large gives &H110; both ask for an icon
            ' handle answered from the path's attributes rather than from reading the file.
            If bSmall = True Then
                uFlags = SHGFI_FLAGS.SHGFI_ICON Or SHGFI_FLAGS.SHGFI_SMALLICON Or SHGFI_FLAGS.SHGFI_USEFILEATTRIBUTES
            Else
                uFlags = SHGFI_FLAGS.SHGFI_ICON Or SHGFI_FLAGS.SHGFI_LARGEICON Or SHGFI_FLAGS.SHGFI_USEFILEATTRIBUTES
            End If

            ' The return value is ignored, so if nothing is filled in, hIcon stays IntPtr.Zero
            ' from the constructor.
            SHGetFileInfo(strPath, _
                If(IO.Directory.Exists(strPath), IO.FileAttributes.Directory, IO.FileAttributes.Normal), udtFi, iTotal, uFlags)
            ' The icon is copied so that the shell's handle can be destroyed here.
            Dim ico As Icon = CType(Icon.FromHandle(udtFi.hIcon).Clone(), Icon)
            DestroyIcon(udtFi.hIcon)
            Return ico

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    Public Shared Function GetIconIndex(ByVal strPath As String, _
           ByVal bSmall As Boolean) As Integer
        Try
            Dim udtFi As New SHFILEINFO(True)
            Dim iTotal As Integer = Marshal.SizeOf(udtFi)
            Dim uFlags As SHGFI_FLAGS
            If bSmall = True Then
                uFlags = SHGFI_FLAGS.SHGFI_ICON Or SHGFI_FLAGS.SHGFI_SMALLICON Or SHGFI_FLAGS.SHGFI_USEFILEATTRIBUTES
            Else
                uFlags = SHGFI_FLAGS.SHGFI_ICON Or SHGFI_FLAGS.SHGFI_LARGEICON Or SHGFI_FLAGS.SHGFI_USEFILEATTRIBUTES
            End If

            SHGetFileInfo(strPath, _
                If(IO.Directory.Exists(strPath), IO.FileAttributes.Directory, IO.FileAttributes.Normal), udtFi, iTotal, uFlags)
            DestroyIcon(udtFi.hIcon)
            Return udtFi.iIcon
        Catch ex As Exception
            ' Nothing becomes 0 for an Integer, so a caught failure looks the same as icon index
            ' 0.
            Return Nothing
        End Try

    End Function

End Class
