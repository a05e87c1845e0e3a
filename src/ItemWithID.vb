Namespace Global.Ralvaria.Controls

    ' A list item that shows its text and carries the id of the record it stands for.
    Public Class ItemWithID
        Public ReadOnly sText As String
        Public ReadOnly iID As Integer

        Public Sub New(ByVal text As String, ByVal id As Integer)
            sText = text
            iID = id
        End Sub

        Public Overrides Function ToString() As String
            Return sText
        End Function
    End Class

    Public Class ItemWithIDAndObject
        Inherits ItemWithID
        Public ReadOnly oObject As Object

        Public Sub New(ByVal text As String, ByVal id As Integer, ByVal obj As Object)
            MyBase.New(text, id)
            oObject = obj
        End Sub
    End Class

End Namespace
