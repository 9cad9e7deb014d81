' Stand-in for Chilkat's StringArray: an ordered list of strings, with the members the program calls.
Namespace Chilkat
    Public Class StringArray
        Private items As New List(Of String)
        ''' <summary>Append skips a string already held.</summary>
        Public Property Unique As Boolean
        ''' <summary>A string is trimmed before it is added.</summary>
        Public Property Trim As Boolean
        ''' <summary>SaveToFile ends lines with CR LF, else LF.</summary>
        Public Property Crlf As Boolean

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Public Function Append(ByVal str As String) As Boolean
            If Trim Then str = str.Trim()
            If Unique AndAlso items.Contains(str) Then Return False
            items.Add(str)
            Return True
        End Function

        Public Function GetString(ByVal index As Integer) As String
            Return items(index)
        End Function

        Public Function Contains(ByVal str As String) As Boolean
            Return items.Contains(str)
        End Function

        Public Sub Clear()
            items.Clear()
        End Sub

        ''' <summary>Splits str at separator and appends each part; empty parts are skipped.</summary>
        Public Sub SplitAndAppend(ByVal str As String, ByVal separator As String)
            For Each part As String In str.Split(New String() {separator}, StringSplitOptions.None)
                If Trim Then part = part.Trim()
                If part <> "" Then Append(part)
            Next
        End Sub

        ''' <summary>Writes one string a line.</summary>
        Public Function SaveToFile(ByVal path As String) As Boolean
            Dim lineend As String = If(Crlf, vbCrLf, vbLf)
            Dim text As New System.Text.StringBuilder
            For Each item As String In items
                text.Append(item).Append(lineend)
            Next
            System.IO.File.WriteAllText(path, text.ToString())
            Return True
        End Function
    End Class
End Namespace
