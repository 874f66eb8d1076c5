''' <summary>
''' Three IComparer classes for sorting players. clPlayerComparerAlpha compares ToString texts, so
''' name, first name and any team position decide the order. clPlayerComparerSpecificRound compares
''' totals up to a given round including bonusMalus, and returns -1 for the higher total so the best
''' player comes first. clPlayerComparerHistory compares by histBookNumber and then by signed army
''' year, or by year alone when built with ignoreBook; lower values come first, so negative years
''' precede positive ones. The alphabetical and history comparers return 0 when a cast to clPlayer
''' fails, while the round comparer lets cast errors propagate.
''' </summary>
Public Class clPlayerComparerAlpha
    Implements System.Collections.IComparer

    ''' <summary>
    ''' Sorts by name first and then by vorname
    ''' </summary>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim k As Integer = 0
        Dim p1, p2 As clPlayer
        Try
            p1 = CType(x, clPlayer)
            p2 = CType(y, clPlayer)

            If p1.ToString > p2.ToString Then
                k = 1
            End If
            If p1.ToString < p2.ToString Then
                k = -1
            End If
        Catch ex As Exception
            k = 0
        End Try
        Return k

    End Function
End Class

Public Class clPlayerComparerSpecificRound
    Implements System.Collections.IComparer

    Private _round As Integer

    Public Sub New(ByVal round As Integer)
        _round = round
    End Sub

    ''' <summary>
    ''' Sorts by total score up to the given round, highest first
    ''' </summary>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim k As Integer = 0
        Dim p1, p2 As clPlayerBase

        p1 = CType(x, clPlayerBase)
        p2 = CType(y, clPlayerBase)

        ' Example for round 3: totals of 52 and 47 give -1, placing the 52 player first; equal
        ' totals give 0.
        If p1(_round, True) > p2(_round, True) Then
            k = -1
        End If
        If p1(_round, True) < p2(_round, True) Then
            k = 1
        End If

        Return k

    End Function
End Class

Public Class clPlayerComparerHistory
    Implements System.Collections.IComparer

    Private _ignoreBook As Boolean

    Public Sub New(ByVal ignoreBook As Boolean)
        _ignoreBook = ignoreBook
    End Sub


    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        If _ignoreBook Then
            Return compareWithoutBook(x, y)
        Else
            Return compareWithBook(x, y)
        End If
    End Function

    Private Function compareWithBook(ByVal x As Object, ByVal y As Object) As Integer

        Dim k As Integer = 0
        Dim p1, p2 As clPlayer
        Try
            p1 = CType(x, clPlayer)
            p2 = CType(y, clPlayer)

            ' Book numbers decide first; the year only breaks ties within the same book number,
            ' e.g. -300 before 150.
            If p1.histBookNumber > p2.histBookNumber Then
                k = 1
            ElseIf p1.histBookNumber < p2.histBookNumber Then
                k = -1
            ElseIf p1.signedArmyYear > p2.signedArmyYear Then
                k = 1
            ElseIf p1.signedArmyYear < p2.signedArmyYear Then
                k = -1
            End If
        Catch ex As Exception
            k = 0
        End Try

        Return k

    End Function

    Private Function compareWithoutBook(ByVal x As Object, ByVal y As Object) As Integer

        Dim k As Integer = 0
        Dim p1, p2 As clPlayer
        Try
            p1 = CType(x, clPlayer)
            p2 = CType(y, clPlayer)

            If p1.signedArmyYear > p2.signedArmyYear Then
                k = 1
            ElseIf p1.signedArmyYear < p2.signedArmyYear Then
                k = -1
            End If
        Catch ex As Exception
            k = 0
        End Try

        Return k

    End Function

End Class
