Imports Microsoft.Office
Imports Microsoft.Office.Interop


Partial Public Class frmDocCreate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tags each slide numbered in the comma-separated rng with rf under "docreference"; e.g.
    ''' "2,5,0" on a three-slide deck tags only slide 2.
    ''' </summary>
    Private Sub TagSlides(ByVal rng As String, ByRef rf As String)


        Dim ItemArray As Array

        'Return one-dimensional Array containing strings
        ItemArray = Split(rng, ",", -1, CompareMethod.Text)

        Dim i As Integer
        Dim slideNumber As Integer = 1
        i = 0
        Dim L As Integer

        L = ItemArray.Length
        On Error Resume Next

        Do Until i = L

            ' An item that is no number stays 0 and tags nothing.
            slideNumber = 0
            slideNumber = (ItemArray(i))

            If slideNumber <> 0 Then

                ' Slide numbers are one-based, so Count + 1 is the first out-of-range value.
                If slideNumber < _presentation.Slides.Count + 1 Then
                    _presentation.Slides(slideNumber).Tags.Add("docreference", rf)
                End If

            End If

            i = i + 1

        Loop

    End Sub

End Class
