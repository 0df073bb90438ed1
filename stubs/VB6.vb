' Stand-in for the VB6 compatibility library's FixedLengthString, which is not to be had here:
' a string that always holds exactly its fixed number of characters.
Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Class FixedLengthString
        Private ReadOnly m_Length As Integer
        Private m_Value As String

        Public Sub New(ByVal length As Integer)
            m_Length = length
            m_Value = New String(" "c, length)
        End Sub

        ''' <summary>Padded with spaces or cut to the fixed length.</summary>
        Public Property Value() As String
            Get
                Return m_Value
            End Get
            Set(ByVal v As String)
                If v Is Nothing Then v = ""
                m_Value = If(v.Length >= m_Length, v.Substring(0, m_Length), v.PadRight(m_Length))
            End Set
        End Property
    End Class
End Namespace
