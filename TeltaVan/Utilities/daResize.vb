Namespace Utilities
    ''' <summary>
    ''' Scales control metrics by the ratio of the current form size to the design size given to the
    ''' constructor. Design values per control are kept in Microsoft.VisualBasic Collections keyed
    ''' by control id, whose keys are case-insensitive.
    ''' </summary>
    Public Class daResize

#Region "Class Variables"
        Private pr_formHeight As Int16
        Private pr_formWidth As Int16

        Private pr_controlsFontSize As New Collection
        Private pr_controlsHeight As New Collection
        Private pr_controlsWidth As New Collection
        Private pr_controlsTop As New Collection
        Private pr_controlsLeft As New Collection

        ' The font SetFontSize last gave each control, disposed once it is replaced.
        Private Shared pr_ownFonts As New System.Runtime.CompilerServices.ConditionalWeakTable(Of Object, System.Drawing.Font)
#End Region

#Region "Public"
        Public Sub AddControlDefaults(ByVal pId As String, ByVal pFontSize As Decimal, ByVal pWidth As Int16, ByVal pHeight As Int16, ByVal pTop As Int16, ByVal pLeft As Int16)
            ' Zero or negative sizes and negative positions are not recorded, so the matching Get
            ' method returns the caller's own value for them, while top and left accept 0. Adding
            ' the same id twice throws, because the Collection rejects a duplicate key.
            If pFontSize > 0 Then
                pr_controlsFontSize.Add(pFontSize, pId)
            End If

            If pWidth > 0 Then
                pr_controlsWidth.Add(pWidth, pId)
            End If

            If pHeight > 0 Then
                pr_controlsHeight.Add(pHeight, pId)
            End If

            If pTop >= 0 Then
                pr_controlsTop.Add(pTop, pId)
            End If

            If pLeft >= 0 Then
                pr_controlsLeft.Add(pLeft, pId)
            End If
        End Sub
#End Region

#Region "Private"
        Private Function prf_getWidthCoefficient(ByVal pFormWidth As Int16) As Decimal
            'Calculate width size coefficient
            Dim tWidth As Decimal

            tWidth = New Decimal(pFormWidth)
            ' A design width of 800 and a current width of 1200 give 1.5. A design width of 0
            ' makes the Decimal division throw.
            tWidth = (tWidth / pr_formWidth)

            Return tWidth
        End Function

        Private Function prf_getHeightCoefficient(ByVal pFormHeight As Int16) As Decimal
            'Calculate height size coefficient
            Dim tHeight As Decimal

            tHeight = New Decimal(pFormHeight)
            tHeight = (tHeight / pr_formHeight)

            Return tHeight
        End Function

#End Region

#Region "Public Members"
        Public Function GetFontSize(ByVal pControlId As String, ByVal pFormWidth As Int16, ByVal pFormHeight As Int16, ByVal pControlFontSize As Decimal) As Decimal
            'Check if control is being resized
            If pr_controlsFontSize.Contains(pControlId) Then
                Dim tWidth As Decimal
                Dim tHeight As Decimal
                Dim tFontSize As Decimal

                'Calculate width and height size coefficients
                tFontSize = pr_controlsFontSize.Item(pControlId)
                ' Using the smaller ratio keeps text inside the control when the form is stretched
                ' in one direction only. Font 10 with a width ratio of 1.5 and a height ratio of
                ' 1.2 gives 12.
                tWidth = prf_getWidthCoefficient(pFormWidth)
                tHeight = prf_getHeightCoefficient(pFormHeight)

                'Compare width and height growth, use lower as control font grows
                If tHeight < tWidth Then
                    Return tFontSize * tHeight
                Else
                    Return tFontSize * tWidth
                End If
            Else
                'Return default control choice
                Return pControlFontSize
            End If
        End Function

        ''' <summary>
        ''' Width and left scale by the width ratio only, and height and top by the height ratio
        ''' only. Positions scale from the form's origin, so a left of 100 becomes 150 at ratio 1.5.
        ''' </summary>
        Public Function GetWidth(ByVal pControlId As String, ByVal pFormWidth As Int16, ByVal pControlWidth As Decimal) As Decimal
            'Check if control is being resized
            If pr_controlsWidth.Contains(pControlId) Then
                Dim tWidth As Decimal
                Dim tControlWidth As Decimal

                'Calculate width size coefficient
                tControlWidth = pr_controlsWidth.Item(pControlId)
                tWidth = prf_getWidthCoefficient(pFormWidth)

                'Return Control new width
                Return tControlWidth * tWidth
            Else
                'Return default control choice
                Return pControlWidth
            End If
        End Function

        Public Function GetHeight(ByVal pControlId As String, ByVal pFormHeight As Int16, ByVal pControlHeight As Decimal) As Decimal
            'Check if control is being resized
            If pr_controlsHeight.Contains(pControlId) Then
                Dim tHeight As Decimal
                Dim tControlHeight As Decimal

                'Calculate height size coefficient
                tControlHeight = pr_controlsHeight.Item(pControlId)
                tHeight = prf_getHeightCoefficient(pFormHeight)

                'Return Control new height
                Return tControlHeight * tHeight
            Else
                'Return default control choice
                Return pControlHeight
            End If
        End Function

        Public Function GetLeft(ByVal pControlId As String, ByVal pFormWidth As Int16, ByVal pControlLeft As Decimal) As Decimal
            'Check if control is being resized
            If pr_controlsLeft.Contains(pControlId) Then
                Dim tWidth As Decimal
                Dim tControlLeft As Decimal

                'Calculate width size coefficient
                tControlLeft = pr_controlsLeft.Item(pControlId)
                tWidth = prf_getWidthCoefficient(pFormWidth)

                'Return Control new left 
                Return tControlLeft * tWidth
            Else
                'Return default control choice
                Return pControlLeft
            End If
        End Function

        Public Function GetTop(ByVal pControlId As String, ByVal pFormHeight As Int16, ByVal pControlTop As Decimal) As Decimal
            'Check if control is being resized
            If pr_controlsTop.Contains(pControlId) Then
                Dim tHeight As Decimal
                Dim tControlTop As Decimal

                'Calculate height size coefficient
                tControlTop = pr_controlsTop.Item(pControlId)
                tHeight = prf_getHeightCoefficient(pFormHeight)

                'Return Control new top
                Return tControlTop * tHeight
            Else
                'Return default control choice
                Return pControlTop
            End If
        End Function

        ''' <summary>
        ''' The design size every later ratio is divided by.
        ''' </summary>
        Sub New(ByVal pWidth As Int16, ByVal pHeight As Int16)
            'Set Form default values
            pr_formWidth = pWidth
            pr_formHeight = pHeight
        End Sub

        ''' <summary>
        ''' Gives pControl (a control or any item with a Font) a font of pSize points in its own family
        ''' and style, and disposes the font this method gave it before. A control that keeps its equal
        ''' font refuses the new one, which is then disposed instead.
        ''' </summary>
        Public Sub SetFontSize(ByVal pControl As Object, ByVal pSize As Single)
            Dim oldFont As System.Drawing.Font = pControl.Font
            Dim newFont As New System.Drawing.Font(oldFont.FontFamily, pSize, oldFont.Style)
            pControl.Font = newFont
            If pControl.Font IsNot newFont Then
                newFont.Dispose()
            Else
                If pr_ownFonts.TryGetValue(pControl, oldFont) Then
                    pr_ownFonts.Remove(pControl)
                    oldFont.Dispose()
                End If
                pr_ownFonts.Add(pControl, newFont)
            End If
        End Sub

#End Region

    End Class
End Namespace
