' Stand-in for the DotMaysWind.Office library, which the package registry does not serve: it opens
' an Office 97-2003 file (an OLE compound file, read through OpenMcdf) and gives the values of its
' summary information that the add-in asks for. Only the members the add-in calls.
Imports System.IO

Namespace Global.DotMaysWind.Office

    Public Interface IOfficeFile
        ''' <summary>The summary information of the file, by property name.</summary>
        ReadOnly Property SummaryInformation As Dictionary(Of String, Object)
    End Interface

    Public NotInheritable Class OfficeFileFactory

        Public Shared Function CreateOfficeFile(ByVal filePath As String) As IOfficeFile
            Return New CompoundOfficeFile(filePath)
        End Function

    End Class

    Friend NotInheritable Class CompoundOfficeFile
        Implements IOfficeFile

        ' The property identifiers of the summary information that have a name here.
        Private Shared ReadOnly Names As New Dictionary(Of Integer, String) From {{14, "Pages"}}

        Private ReadOnly summary As New Dictionary(Of String, Object)

        Public Sub New(ByVal filePath As String)
            Using root As OpenMcdf.RootStorage = OpenMcdf.RootStorage.OpenRead(filePath)
                Dim stream As OpenMcdf.CfbStream = Nothing
                If root.TryOpenStream(ChrW(5) & "SummaryInformation", stream) Then
                    Using stream
                        Dim data As New MemoryStream
                        stream.CopyTo(data)
                        ReadPropertySet(data.ToArray())
                    End Using
                End If
            End Using
        End Sub

        Public ReadOnly Property SummaryInformation As Dictionary(Of String, Object) Implements IOfficeFile.SummaryInformation
            Get
                Return summary
            End Get
        End Property

        ''' <summary>
        ''' A property set stream: a 28-byte header, the first set's format id and offset, then at
        ''' that offset the set's size, its property count and (id, offset) pairs; each value starts
        ''' with its type (VT_I2 = 2, VT_I4 = 3).
        ''' </summary>
        Private Sub ReadPropertySet(ByVal data() As Byte)
            If data.Length < 48 Then Return
            Dim setStart As Integer = BitConverter.ToInt32(data, 44)
            Dim count As Integer = BitConverter.ToInt32(data, setStart + 4)
            For i As Integer = 0 To count - 1
                Dim id As Integer = BitConverter.ToInt32(data, setStart + 8 + i * 8)
                Dim at As Integer = setStart + BitConverter.ToInt32(data, setStart + 12 + i * 8)
                If Not Names.ContainsKey(id) Then Continue For
                Select Case BitConverter.ToUInt16(data, at)
                    Case 2 : summary(Names(id)) = CInt(BitConverter.ToInt16(data, at + 4))
                    Case 3 : summary(Names(id)) = BitConverter.ToInt32(data, at + 4)
                End Select
            Next
        End Sub

    End Class

End Namespace
