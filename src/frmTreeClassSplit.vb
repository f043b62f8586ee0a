''' <summary>
''' Lets the user divide 100% among the tree classes whose Timber flag is set, with one percentage
''' drop-down per class, and hands the result back to the parent form as text such as "2:60;5:40".
''' On load, Initialize builds a label and drop-down for each timber class with an even default
''' split, and Reset then overwrites those defaults from sPassedSplit. Each change re-sums the
''' drop-downs in CalcTotals, which shows the Save item only at exactly 100%. The other routines
''' find each class by position in Controls, with the label at index 2n and the drop-down at 2n+1,
''' so the order in which Initialize adds them matters.
''' </summary>
Public Class frmTreeClassSplit

#Region "Private Variables"

    ''' <summary>
    ''' Passed back unchanged to the parent's SetTreeClassSplit together with the saved split.
    ''' </summary>
    Public iSplitIndex As Integer
    ''' <summary>
    ''' Incoming split as "ID:percent" pairs joined by ";"; it must be set before Load, because
    ''' Reset reads it there.
    ''' </summary>
    Public sPassedSplit As String

    Public frmParent As frmMain

    ''' <summary>
    ''' Number of timber classes from TreeClassesTimberList; every loop over the class controls runs
    ''' this many times.
    ''' </summary>
    Private iClasses As Integer
    Private lblClass As Windows.Forms.Label
    Private lblTotal As Windows.Forms.Label
    Private lblTotalClass As Windows.Forms.Label
    Private WithEvents cmbClass As Windows.Forms.ComboBox
    Private bAsc As Boolean = True
    Private oIO As New MainIO

#End Region

#Region "Form Events"

    Private Sub frmTreeClassSplit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TopMost = True
        Call Initialize()
        Call Reset()
    End Sub

#End Region

#Region "Initialize/Reset"

    Private Sub Initialize()
        Dim oDR As DataRow
        Dim iClass As Integer
        Dim iPercent As Integer
        Dim iMax As Integer
        Dim lX As Integer
        Dim sTtl As String
        Dim slTimber As SortedList = New SortedList
        slTimber = oIO.TreeClassesTimberList
        iClasses = slTimber.Count

        Dim dt As New DataTable
        dt = (oIO.TreeClassesRead)

        'Assign a default that will total 100%
        ' With no timber class there are no shares, and no division by zero.
        If iClasses > 0 Then iMax = 100 / iClasses
        ' The last class takes the rounding remainder so the defaults add up to 100: with 3
        ' classes 100 / 3 rounds to 33 and the last gets 100 - 33 * 2 = 34; with 6 classes 100 / 6
        ' rounds to 17 and the last gets 100 - 17 * 5 = 15.
        iPercent = 100 - (iMax * (iClasses - 1))
        iClass = 1
        For Each oDR In dt.Rows
            If CBool(oDR("Timber")) Then
                lblClass = New System.Windows.Forms.Label
                lblClass.Text = "Class " & oDR("ClassID") & ": " & oDR("Description")
                lblClass.Width = 336
                lblClass.Height = 24
                lblClass.Left = 24
                ' Rows sit 48 pixels apart starting at 24, so class 1 is at 24 and class 2 at 72;
                ' the total row below takes the next free slot.
                lblClass.Top = ((iClass - 1) * 48) + 24
                lblClass.ForeColor = Color.White
                lblClass.Font = New Font(lblClass.Font, FontStyle.Bold)
                Me.Controls.Add(lblClass)

                cmbClass = New System.Windows.Forms.ComboBox
                cmbClass.Width = 52
                cmbClass.Height = 21
                cmbClass.Left = 368
                cmbClass.Top = ((iClass - 1) * 48) + 24
                ' There are 101 items, from 0% to 100%, and each item's index equals its
                ' percentage, which is why SelectedIndex is set to the number itself.
                For lX = 0 To 100
                    sTtl = Trim(Str(lX)) & "%"
                    cmbClass.Items.Add(sTtl)
                    If iClass = iClasses And lX = iPercent Then
                        cmbClass.SelectedIndex = lX
                    End If
                    If iClass <> iClasses And lX = iMax Then
                        cmbClass.SelectedIndex = lX
                    End If
                Next
                ' The cmbClass field points only at the most recently built drop-down, so
                ' AddHandler keeps every drop-down wired after the field moves on to the next one.
                AddHandler cmbClass.SelectedIndexChanged, AddressOf cmbClass_SelectedIndexChanged
                AddHandler cmbClass.TextChanged, AddressOf cmbClass_TextChanged
                Me.Controls.Add(cmbClass)
                iClass = iClass + 1
            End If
        Next

        lblTotal = New System.Windows.Forms.Label
        lblTotal.Text = "Total for Classes (Must be 100% to Save): "
        lblTotal.Width = 336
        lblTotal.Height = 24
        lblTotal.Left = 24
        lblTotal.Top = ((iClass - 1) * 48) + 24
        lblTotal.ForeColor = Color.White
        lblTotal.Font = New Font(lblTotal.Font, FontStyle.Bold)
        Me.Controls.Add(lblTotal)

        lblTotalClass = New System.Windows.Forms.Label
        ' Starts at 100% because the defaults set above add up to 100.
        lblTotalClass.Text = "100%"
        lblTotalClass.Width = 48
        lblTotalClass.Height = 21
        lblTotalClass.Left = 368
        lblTotalClass.Top = ((iClass - 1) * 48) + 24
        lblTotalClass.ForeColor = Color.White
        lblTotalClass.Font = New Font(lblTotalClass.Font, FontStyle.Bold)
        Me.Controls.Add(lblTotalClass)
    End Sub

    Private Sub Reset()
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim sClass As String
        Dim sSplit As String
        Dim aClass() As String
        Dim aSplit() As String
        Dim cmb As Windows.Forms.ComboBox
        Dim lbl As Windows.Forms.Label

        ' A split with no ':', such as an empty string, keeps the default even shares on screen;
        ' nothing reaches the parent until Save. A single "class:percent" pair is parsed.
        If InStr(sPassedSplit, ":") = 0 Then
            Exit Sub
        End If

        'Set default timber to 0%
        For I = 0 To iClasses - 1
            ' Only classes named in the split keep a share; every other class drops to 0%.
            cmb = Controls.Item(I * 2 + 1)
            cmb.SelectedIndex = 0
        Next

        ' A trailing ";" leaves an empty last entry, which the colon check below skips.
        aClass = Split(sPassedSplit, ";", -1, CompareMethod.Binary)

        For I = LBound(aClass) To UBound(aClass)
            If InStr(aClass(I), ":") > 0 Then
                'Parse out the ClassID and %
                aSplit = Split(aClass(I), ":", -1, CompareMethod.Binary)

                For J = 0 To iClasses - 1
                    'Handle the Tree Class
                    lbl = Controls.Item(J * 2)
                    cmb = Controls.Item((J * 2) + 1)

                    ' The class ID is read back from the label: "Class 2: Oak" gives "Class 2"
                    ' before the colon, and Mid from position 6, trimmed, gives "2". K is reused
                    ' afterwards as the item index.
                    K = InStr(lbl.Text, ":")
                    If K > 0 Then
                        sClass = Mid(lbl.Text, 1, K - 1)
                        sClass = Trim(Mid(sClass, 6))

                        'Does the tree class match?
                        If Len(sClass) > 0 Then
                            'MatchRtn
                            If StrComp(sClass, aSplit(0), vbTextCompare) = 0 Then
                                'Ok match - Deal with %
                                sSplit = Trim(aSplit(1)) & "%"

                                'Loop thru all ComboBox Items and look for the match
                                For K = 0 To cmb.Items.Count - 1
                                    ' The percent text must equal an item, so "60" becomes "60%"
                                    ' and selects index 60; a value outside 0 to 100 finds no item
                                    ' and the class stays at 0%.
                                    If StrComp(sSplit, cmb.Items(K), vbTextCompare) = 0 Then
                                        ' match
                                        cmb.SelectedIndex = K
                                    End If
                                Next K
                            End If
                        End If
                    End If
                Next
            End If
        Next
    End Sub

#End Region

#Region "Mics Events & General Routines"

    Private Sub cmbClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbClass.SelectedIndexChanged
        Call CalcTotals()
    End Sub

    Private Sub cmbClass_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClass.TextChanged
        Call cmbTextChanged(sender)
        Call CalcTotals()
    End Sub

    Private Sub CalcTotals()
        ' An error, such as drop-down text that is not a number or a control not yet added while
        ' Initialize is still running, ends the sum early and leaves the label and Save item
        ' unchanged.
        On Error GoTo 999
        Dim iTotal As Integer
        Dim iC As Integer
        Dim cmbClass As Windows.Forms.ComboBox

        iTotal = 0
        For iC = 0 To iClasses - 1
            cmbClass = Controls.Item(iC * 2 + 1)
            ' Each text ends in "%", which is cut off before adding; text of one character or less
            ' counts as nothing.
            If Len(cmbClass.Text) > 1 Then
                iTotal = iTotal + CInt(Mid(cmbClass.Text, 1, Len(cmbClass.Text) - 1))
            End If
        Next
        lblTotalClass.Text = Trim(Str(iTotal)) & "%"

        If iTotal = 100 Then
            itmSave.Visible = True
        Else
            itmSave.Visible = False
        End If

999:
    End Sub

    ''' <summary>
    ''' Autocompletes typing against the percentage items. The text up to the caret is compared,
    ''' ignoring case, with the start of each item in turn, and the first match replaces the text:
    ''' typing "1" then "0" gives "1%", then "10%", because "10%" comes before "100%". When nothing
    ''' matches, the character just typed is removed, so "x" typed after the 5 in "5%" gives "5x%",
    ''' which matches no item and goes back to "5%".
    ''' </summary>
    Private Sub cmbTextChanged(ByVal sender As Object)
        Dim bFound As Boolean
        Dim oCmb As Windows.Forms.ComboBox
        Dim I As Integer
        Dim Pos As Integer
        Dim sTmp As String

        oCmb = CType(sender, Windows.Forms.ComboBox)
        sTmp = oCmb.Text
        Pos = oCmb.SelectionStart
        ' With the caret at the start there is nothing typed to match.
        If Pos = 0 Then Exit Sub
        bFound = False
        For I = 0 To oCmb.Items.Count - 1
            If UCase(Mid(CStr(oCmb.Items.Item(I)), 1, Pos)) = UCase(Mid(sTmp, 1, Pos)) Then
                oCmb.Text = CStr(oCmb.Items.Item(I))
                oCmb.SelectionStart = Pos
                bFound = True
                Exit For
            End If
        Next
        If Not bFound Then
            oCmb.Text = Mid(sTmp, 1, Pos - 1) & Mid(sTmp, Pos + 1)
            oCmb.SelectionStart = Pos - 1
        End If

    End Sub

    Private Sub itmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmClose.Click
        Call Me.Close()
    End Sub

#End Region

#Region "Save Routine"

    ''' <summary>
    ''' Rebuilds the split from the drop-downs and skips classes at 0%: IDs 2 at 60%, 5 at 40% and 7
    ''' at 0% give "2:60;5:40;", and the last ";" is then dropped to leave "2:60;5:40". Any error
    ''' jumps to the end, so nothing is sent to the parent.
    ''' </summary>
    Private Sub SaveRtn()
100:
        On Error GoTo 999
110:
        Dim lC As Integer
        Dim lPos As Integer
        Dim sClass As String
        Dim sIn As String
        Dim cmb As Windows.Forms.ComboBox
        Dim lbl As Windows.Forms.Label

        sIn = ""
        sClass = ""

200:
        For lC = 0 To iClasses - 1
            lbl = Controls.Item(lC * 2)
            cmb = Controls.Item((lC * 2) + 1)

            If Len(cmb.Text) > 1 Then
                lPos = InStr(lbl.Text, ":")
                If lPos > 0 Then
                    sClass = Mid(lbl.Text, 1, lPos - 1)
                    sClass = Trim(Mid(sClass, 6))
                    If Len(sClass) > 0 Then
                        sClass = sClass & ":"
                        lPos = CInt(Mid(cmb.Text, 1, Len(cmb.Text) - 1))
                        If lPos > 0 Then
                            sIn = sIn & sClass & Trim(Str(lPos)) & ";"
                        End If
                    End If
                End If
            End If
        Next lC

210:
        If Len(sIn) > 0 Then
            ' A single class keeps its ";" ("X:100;"), so it is still read as a split.
            If InStr(sIn, ";") < Len(sIn) Then sIn = Mid(sIn, 1, Len(sIn) - 1)
220:
            frmParent.SetTreeClassSplit(iSplitIndex, sIn)
        End If

999:
    End Sub

    Private Sub itmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itmSave.Click
        ' A hidden item still answers its access key under Mono; only a 100% total is saved.
        If Not itmSave.Visible Then Exit Sub
        Call SaveRtn()
        Call Me.Close()
    End Sub

#End Region

End Class
