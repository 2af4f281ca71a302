''' <summary>
''' Hands out the next value of an auto-numbered column from its column-info row, saving it as
''' ColIdLastVal so each call advances the sequence.
''' </summary>
Public Class IdColumnHelper

    Public Shared Function GenerateNextValue(ByVal cir As DataRow, ByVal SeedIsStart As Boolean) As Long
        Dim colIdSeed As Long = 0
        Dim colIdIncrement As Long = 0
        Dim colIdLastVal As Long = -1
        Dim idResult As Long

        'Get the seed
        If Not IsDBNull(cir("ColIdSeed")) Then
            colIdSeed = Math.Abs(CLng(cir("ColIdSeed")))
        End If
        'Get the increment 
        If Not IsDBNull(cir("ColIdIncrement")) Then
            colIdIncrement = Math.Abs(CLng(cir("ColIdIncrement")))
        End If

        'Get the last used value 
        If Not IsDBNull(cir("ColIdLastVal")) Then
            colIdLastVal = CLng(cir("ColIdLastVal"))
        End If

        'Generate the id
        If colIdLastVal = -1 Then
            If SeedIsStart Then
                idResult = colIdSeed
            Else
                idResult = colIdSeed + colIdIncrement
            End If
        Else
            If SeedIsStart Then
                idResult = Math.Max(colIdSeed, colIdLastVal + colIdIncrement)
            Else
                idResult = Math.Max(colIdSeed + colIdIncrement, colIdLastVal + colIdIncrement)
            End If
        End If

        cir.Item("ColIdLastVal") = idResult

        Return idResult

    End Function

End Class
