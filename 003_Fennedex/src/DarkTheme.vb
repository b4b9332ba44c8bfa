' Gives a form's controls a dark look when the local INI file's Dark section has Active set to
' True. ApplyDarkTheme walks the control tree recursively and checks each control against a series
' of control types, setting colours from the palette fields declared here. It sets the shared
' IsDark flag only when the theme is applied; otherwise no control is changed.
Imports C1.Win.C1FlexGrid
Module DarkTheme
    ''' <summary>
    ''' Palette: PanClr backs panels, group boxes, buttons and date inputs, TxtBoxClr backs text
    ''' boxes, combo boxes and grid fixed cells, TxtClr3 colours button text.
    ''' </summary>
    Public PanClr As Color = Color.FromArgb(45, 45, 45)
    Public TxtClr As Color = Color.White
    Public TxtClr2 As Color = Color.FromArgb(200, 200, 200)
    Public TxtClr3 As Color = Color.FromArgb(43, 145, 175)
    Public TxtBoxClr As Color = Color.FromArgb(55, 55, 55)
    Public BtnClr As Color = Color.FromArgb(70, 70, 70)
    Public Sub ApplyDarkTheme(parent As Control)
        ' The INI value must be the text "True"; any other value leaves every control as it is and
        ' IsDark untouched.
        If INI.ReadINI(LocalINI, "Dark", "Active").ToString = "True" Then
            IsDark = True
            For Each ctrl As Control In parent.Controls
                ' A control named PanelSchema is skipped together with all its children, because
                ' the recursion below sits inside this test.
                If ctrl.Name <> "PanelSchema" Then
                    ' Change Label color
                    If TypeOf ctrl Is TextBox Then
                        ctrl.ForeColor = TxtClr
                        ctrl.BackColor = TxtBoxClr
                    End If
                    If TypeOf ctrl Is ComboBox Then
                        ctrl.ForeColor = TxtClr
                        ctrl.BackColor = TxtBoxClr
                    End If
                    ' The grid is cast so that selection, fixed cells, alternate rows, gridlines
                    ' and the empty area get colours besides the base pair.
                    If TypeOf ctrl Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
                        Dim grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = DirectCast(ctrl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
                        grid.BackColor = Color.FromArgb(30, 30, 30) ' Dark background
                        grid.ForeColor = Color.White ' Text color
                        grid.BackColorSel = Color.FromArgb(60, 60, 60) ' Background color cell Selected
                        grid.ForeColorSel = Color.White ' Text color cell Selected
                        grid.BackColorFixed = TxtBoxClr ' Fixed column/row background
                        grid.ForeColorFixed = Color.White ' Fixed column/row text
                        grid.BackColorAlternate = Color.FromArgb(40, 40, 40) ' Alternate row background
                        grid.GridColor = Color.FromArgb(80, 80, 80) ' Gridline color
                        grid.BackColorBkg = TxtBoxClr ' Background for empty area
                    End If
                    If TypeOf ctrl Is Label Then
                        ctrl.ForeColor = TxtClr
                    End If
                    If TypeOf ctrl Is CheckBox Then
                        ctrl.ForeColor = TxtClr
                    End If
                    ' Change Panel color
                    If TypeOf ctrl Is Panel Then
                        ctrl.BackColor = PanClr       ' Dark background
                        ctrl.ForeColor = TxtClr       ' Light text
                    End If
                    ' Change GroupBox color
                    If TypeOf ctrl Is GroupBox Then
                        ctrl.BackColor = PanClr       ' Dark background
                        ctrl.ForeColor = TxtClr       ' Light text
                    End If

                    ' Change DateTimeInput color
                    If TypeOf ctrl Is DevComponents.Editors.DateTimeAdv.DateTimeInput Then
                        Dim dt As DevComponents.Editors.DateTimeAdv.DateTimeInput = DirectCast(ctrl, DevComponents.Editors.DateTimeAdv.DateTimeInput)
                        ' Both background colours get PanClr, so the fill shows one flat colour.
                        dt.BackgroundStyle.BackColor = PanClr
                        dt.BackgroundStyle.BackColor2 = PanClr
                        dt.ForeColor = TxtClr
                    End If

                    ' Change Button color
                    If TypeOf ctrl Is Button Then
                        ctrl.BackColor = PanClr       ' Dark background
                        ctrl.ForeColor = TxtClr3      ' Light text
                        ' Each call builds a bold copy of the current font, so applying the theme
                        ' again creates another Font for the same button.
                        ctrl.Font = New Font(ctrl.Font, FontStyle.Bold)
                    End If

                    ' Change PanelEx color
                    If TypeOf ctrl Is DevComponents.DotNetBar.PanelEx Then
                        Dim pan As DevComponents.DotNetBar.PanelEx = DirectCast(ctrl, DevComponents.DotNetBar.PanelEx)
                        pan.Style.BackColor1.Color = PanClr
                        pan.Style.BackColor2.Color = PanClr
                        pan.Style.BorderColor.Color = PanClr
                        pan.Style.ForeColor.Color = TxtClr
                        pan.CanvasColor = PanClr
                    End If

                    ' Recursing reaches controls inside containers; the INI value is read again at
                    ' each level.
                    If ctrl.HasChildren Then ApplyDarkTheme(ctrl)
                End If
            Next
        End If

    End Sub

End Module
