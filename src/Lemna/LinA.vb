Imports System.Math
Imports System.Double

Imports Microsoft.SolverFoundation.Solvers

Namespace Lemna
Public Class LinA
    ''' <summary>
    ''' Deletes a Entry from a Vector whose last index is LastIndex > 0 and returns the changed Vector with last index LastIndex - 1
    ''' </summary>
    ''' <param name="Vector">Vector which to delete the entry from.</param>
    ''' <param name="LastIndex">Last index of the Vector.</param>
    ''' <param name="VectorIndex">Index of the Vector Entry which should be deleted.</param>
    ''' <returns></returns>
    Public Function DeleteEntry(Vector() As Double, LastIndex As Integer, VectorIndex As Integer) As Double()
        Dim NewVector(LastIndex - 1) As Double           ' NewVector with last index LastIndex - 1 defined
        For i As Integer = 0 To VectorIndex - 1             ' for-loop for values before IndexVector
            NewVector(i) = Vector(i)
        Next

        For i As Integer = VectorIndex To LastIndex - 1      ' for-loop for values after IndexVector
            NewVector(i) = Vector(i + 1)
        Next
        Return NewVector

    End Function

    ''' <summary>
    ''' Returns an Vector of length VectorLength + 1 incl. the added Entry
    ''' </summary>
    ''' <param name="Vector">Vector to which the value should be added.</param>
    ''' <param name="VectorLength">Vector Length.</param>
    ''' <param name="VectorIndex">Index at which the value should be added.</param>
    ''' <param name="value">Added value.</param>
    ''' <returns></returns>
    Public Function AddEntry(Vector() As Double, VectorLength As Integer, VectorIndex As Integer, value As Double) As Double()
        Dim NewVector(VectorLength) As Double           ' NewVector of VectorLenth + 1 defined
        For i As Integer = 0 To VectorIndex - 1             ' for-loop for values before IndexVector
            NewVector(i) = Vector(i)
        Next
        NewVector(VectorIndex) = value  ' defines the added entry

        For i As Integer = VectorIndex + 1 To VectorLength      ' for-loop for values after IndexVector
            NewVector(i) = Vector(i - 1)                            ' adds one to the index due to added entry
        Next
        Return NewVector

    End Function


    ''' <summary>
    ''' Vector1 and Vector2 each need at least VectorLength entries.
    ''' </summary>
    Public Function Addition(Vector1() As Double, Vector2() As Double, VectorLength As Integer) As Double()
        Dim NewVector(VectorLength - 1) As Double

        For i As Integer = 0 To VectorLength - 1
            NewVector(i) = Vector1(i) + Vector2(i)
        Next i

        Return NewVector

    End Function

    ''' <summary>
    ''' Same length rule as Addition; each entry is Vector1 minus Vector2.
    ''' </summary>
    Public Function Substraction(Vector1() As Double, Vector2() As Double, VectorLength As Integer) As Double()
        Dim NewVector(VectorLength - 1) As Double

        For i As Integer = 0 To VectorLength - 1
            NewVector(i) = Vector1(i) - Vector2(i)
        Next i

        Return NewVector

    End Function

    ''' <summary>
    ''' Vector needs at least one entry even when VectorLength is 0, because Vector(0) is the
    ''' starting candidate and is returned as is.
    ''' </summary>
    Public Function FindMin(Vector() As Double, VectorLength As Integer) As Double
        Dim IndexMin As Integer = 0

        For i As Integer = 0 To VectorLength - 1
            ' Strict comparison keeps the first of equal minima; a NaN never compares smaller, so
            ' it is only returned when it sits at index 0.
            If Vector(i) < Vector(IndexMin) Then
                IndexMin = i
            End If
        Next i
        Return Vector(IndexMin)
    End Function

    ''' <summary>
    ''' MatrixDimension(0) bounds the first index and MatrixDimension(1) the second; Matrix(0, 0)
    ''' must exist as the starting candidate.
    ''' </summary>
    Public Function FindMin(Matrix(,) As Double, MatrixDimension() As Integer) As Double
        Dim I1 As Integer = 0
        Dim I2 As Integer = 0

        For i As Integer = 0 To MatrixDimension(0) - 1
            For j As Integer = 0 To MatrixDimension(1) - 1
                ' Cells are scanned row by row with a strict comparison, so the first minimum in
                ' that order wins ties.
                If Matrix(i, j) < Matrix(I1, I2) Then
                    I1 = i
                    I2 = j
                End If
            Next
        Next

        Return Matrix(I1, I2)

    End Function

    Public Function FindMax(Matrix(,) As Double, MatrixDimension() As Integer) As Double
        Dim I1 As Integer = 0
        Dim I2 As Integer = 0

        For i As Integer = 0 To MatrixDimension(0) - 1
            For j As Integer = 0 To MatrixDimension(1) - 1
                ' Same rule as the matrix FindMin: ties keep the first cell found, and a NaN is
                ' returned only from Matrix(0, 0).
                If Matrix(i, j) > Matrix(I1, I2) Then
                    I1 = i
                    I2 = j
                End If
            Next
        Next

        Return Matrix(I1, I2)

    End Function

    Public Function FindMax(Vector() As Double, VectorLength As Integer) As Double
        Dim IndexMax As Integer = 0

        For i As Integer = 0 To VectorLength - 1
            ' Strict comparison keeps the first of equal maxima; a NaN is passed over unless it
            ' sits at index 0.
            If Vector(i) > Vector(IndexMax) Then
                IndexMax = i
            End If
        Next i
        Return Vector(IndexMax)
    End Function
End Class
End Namespace
