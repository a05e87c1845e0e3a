' Replacement for the records server behind the XPressEntry API service: it holds the records in
' memory and evaluates the criteria with System.Data. It also stands in for the RFID reader devices
' (IRalvariaRFIDReaders): it keeps what it was last sent and prints it.
Imports Ralvaria.Models

Namespace Global.XPressEntry

    Public Interface IRalvariaRFIDReaders
        Sub RFID_NotifyReadersToUpdatePersonel(ByVal badges As List(Of BadgeData), ByVal removeBadges As List(Of String))
    End Interface

    Public Class cXPEAPIService
        Implements IRalvariaRFIDReaders

        Private ReadOnly m_Records As New Dictionary(Of ApplicationDataTypes, List(Of BaseData))
        Public LastBadges As List(Of BadgeData)
        Public LastRemovedBadges As List(Of String)

        Public Sub AddDataObjects(ByVal type As ApplicationDataTypes, ByVal ParamArray records() As BaseData)
            If Not m_Records.ContainsKey(type) Then m_Records(type) = New List(Of BaseData)
            m_Records(type).AddRange(records)
        End Sub

        ' Returns the records of the type that match sCriteria, a SQL condition on their fields, or
        ' Nothing with sErr set. iStart and iCount page the result; -1 means no paging.
        Public Function FindDataObjects(ByVal type As ApplicationDataTypes, ByVal sCriteria As String, ByVal iStart As Integer,
                                        ByVal iCount As Integer, ByVal sOrder As String, ByRef sErr As String) As List(Of BaseData)
            If Not m_Records.ContainsKey(type) Then Return New List(Of BaseData)
            Dim records = m_Records(type)
            Dim fields = records(0).GetType().GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
            Dim table As New DataTable()
            For Each f In fields
                table.Columns.Add(f.Name, If(Nullable.GetUnderlyingType(f.FieldType), f.FieldType))
            Next
            Dim recordOfRow As New Dictionary(Of DataRow, BaseData)
            For Each record In records
                recordOfRow(table.Rows.Add(fields.Select(Function(f) If(f.GetValue(record), DBNull.Value)).ToArray())) = record
            Next
            Try
                Return table.Select(sCriteria, sOrder).Select(Function(row) recordOfRow(row)).
                    Skip(Math.Max(iStart, 0)).Take(If(iCount < 0, Integer.MaxValue, iCount)).ToList()
            Catch ex As Exception
                sErr = ex.Message
                Return Nothing
            End Try
        End Function

        Public Sub RFID_NotifyReadersToUpdatePersonel(ByVal badges As List(Of BadgeData), ByVal removeBadges As List(Of String)) _
            Implements IRalvariaRFIDReaders.RFID_NotifyReadersToUpdatePersonel
            LastBadges = badges
            LastRemovedBadges = removeBadges
            Console.WriteLine("RFID readers: add " & String.Join(", ", badges.Select(Function(b) b.badge_no)) &
                              "; remove " & String.Join(", ", removeBadges))
        End Sub
    End Class

End Namespace
