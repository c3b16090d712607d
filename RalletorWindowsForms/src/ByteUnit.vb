''' <summary>
''' Formats a byte count as readable text by dividing by 1024 until the value drops below 1024.
''' GetUnitNumber counts the divisions to pick a suffix from B to PB, and GetByteUnitValue repeats
''' them to get the scaled number. For example, 1,572,864 gives 1536 and then 1.5, so unit 2, shown
''' as "1.5 MB".
''' </summary>
Public NotInheritable Class ByteUnit

    Private Const unitBytes As Decimal = 1024D
    Private Shared ReadOnly byteUnits As String() = {"B", "KB", "MB", "GB", "TB", "PB"}

    Private Sub New()
    End Sub

    Public Shared Function FormatByte(ByVal bytes As Long) As String

        Dim unitNumber As Integer = GetUnitNumber(bytes, 0)

        ' B and KB are shown as whole numbers, while MB and larger units keep up to two decimals.
        If unitNumber <= 1 Then
            Return String.Format("{0:#,0} {1}", GetByteUnitValue(bytes), byteUnits(unitNumber))
        End If

        Return String.Format("{0:#,0.##} {1}", GetByteUnitValue(bytes), byteUnits(unitNumber))

    End Function

    Private Shared Function GetUnitNumber(ByVal value As Decimal, ByVal unitNumber As Integer) As Integer

        If value < unitBytes Then
            Return unitNumber
        End If

        Return GetUnitNumber((value / unitBytes), unitNumber + 1)

    End Function

    Public Shared Function GetByteUnitValue(ByVal bytes As Decimal) As Decimal
        If bytes < unitBytes Then
            Return bytes
        End If
        Return GetByteUnitValue(bytes / unitBytes)
    End Function

End Class
