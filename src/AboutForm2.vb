' Fills an About dialog with text when it loads and closes it when the OK button is clicked. The
' load handler picks a window title from the assembly info, then sets each label and the two text
' boxes. Almost all displayed text comes from literal strings passed through
' StringLookup.GetString, joined with AppState._version, AppState._archivePath and line breaks.
' The form keeps no state of its own beyond its controls, so the handlers can run in any order.
Partial Public NotInheritable Class AboutForm2

    ''' <summary>
    ''' Runs once when the form first loads. It only assigns control text, so nothing shown depends
    ''' on earlier handlers having run.
    ''' </summary>
    Private Sub AboutForm2_Load(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set the title of the form.
        Dim applicationTitle As String
        ' An empty Title attribute would give a blank caption, so that case falls through to the
        ' assembly name instead.
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            ' Strips any extension from the assembly name, so "Tool.exe" becomes "Tool". A name
            ' without an extension, the usual form, comes back unchanged.
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        ' The lookup result is used as a composite format string with applicationTitle as argument
        ' {0}. If that text has no {0}, the title is silently dropped. Stray or unbalanced braces
        ' make String.Format throw a FormatException and abort the rest of this handler, leaving
        ' the remaining controls unset.
        Me.Text = String.Format(StringLookup.GetString("vQYPMR^EVPQV" & ChrW(31) & "LJ" & ChrW(31) & "D" & ChrW(15) & "B"), applicationTitle)
        ' Initialize all of the text displayed on the About Box.

        Me.PathLabel.Text = AppState._version & "" & AppState._archivePath

        ' Each label is assigned independently from its own lookup, so changing one string affects
        ' only that control.
        Me.ProductNameLabel.Text = StringLookup.GetString("\.^ZSoMP[J\\Kq^RZ")
        ' The version comes first and the looked-up text is appended after it. Any separator
        ' between the two must be part of the looked-up text.
        Me.VersionLabel.Text = AppState._version & StringLookup.GetString(ChrW(31) & "Z[VKVPQ")
        ' The order is the reverse of the version label: the looked-up text comes first, with the
        ' archive path appended at the end.
        Me.CopyrightLabel.Text = StringLookup.GetString("EqrZ^SloQRSK") & AppState._archivePath
        Me.CompanyNameLabel.Text = StringLookup.GetString("\.^ZS|PRO^QFq^RZ")
        ' Builds the description from separate lookups joined by Environment.NewLine. A doubled
        ' NewLine leaves an empty line between paragraphs, while a single one starts the next
        ' lookup on a new line. Each fragment is looked up on its own, so paragraphs can be edited
        ' or reordered individually.
        Me.DescriptionTextBox.Text = StringLookup.GetString("{ZL\MVOKVPQ" & ChrW(5)) & _
            System.Environment.NewLine & System.Environment.NewLine & _
            StringLookup.GetString("kWVL" & ChrW(31) & "VL" & ChrW(31) & "^" & ChrW(31) & "LPYKH^MZ" & ChrW(31) & "YPM" & ChrW(31) & _
                "VQ[VOZQ[ZQK" & ChrW(31) & "R^Q^XZRZQK" & ChrW(17)) & _
            System.Environment.NewLine & _
            StringLookup.GetString("~" & ChrW(31) & "S^MXZ" & ChrW(31) & "QJR]ZM" & ChrW(31) & "PY" & ChrW(31) & "\^LZL" & ChrW(31) & _
                "\PJS[" & ChrW(31) & "]Z" & ChrW(31) & "R^Q^XZ[" & ChrW(31) & "]F" & ChrW(31) & "~SKZMSVQT" & ChrW(19) & ChrW(31) & _
                "YPM" & ChrW(31) & "ZG^ROSZ" & ChrW(31) & "KWZ" & ChrW(31) & "MZS^KVPQL" & ChrW(31) & "HVKW" & ChrW(31) & _
                "\JLKPRZML" & ChrW(19) & ChrW(31) & "OMPIV[ZML" & ChrW(31) & "PM" & ChrW(31) & "OZPOSZ" & ChrW(16) & _
                "\PRO^QVZL" & ChrW(31) & "VQ" & ChrW(31) & "XZQZM^S" & ChrW(31) & ChrW(23) & "^L" & ChrW(31) & "KWZ" & ChrW(31) & _
                "OMPIV[Z[" & ChrW(31) & "MZ^[F" & ChrW(31) & "^M\WVIZ" & ChrW(22) & ChrW(17)) & _
            System.Environment.NewLine & System.Environment.NewLine & _
            StringLookup.GetString("fPJ" & ChrW(31) & "\PJS[" & ChrW(31) & "SVQT" & ChrW(31) & "[^K^" & ChrW(31) & "VQ" & ChrW(31) & _
                "[VYYZMZQK" & ChrW(31) & "H^F" & ChrW(31) & "^Q[" & ChrW(31) & "H^K\W" & ChrW(31) & "HW^K" & ChrW(31) & _
                "VL" & ChrW(31) & "MZS^KZ[" & ChrW(31) & "VQ" & ChrW(31) & "Z^LF" & ChrW(31) & "]JK" & ChrW(31) & _
                "OPHZMYJS" & ChrW(31) & "R^QQZM" & ChrW(17))
        ' Built the same way as the description: independent lookups glued with single or doubled
        ' NewLine breaks. The text box needs multiline enabled for the breaks to show as separate
        ' lines.
        Me.LegalTextBox.Text = StringLookup.GetString("kWVL" & ChrW(31) & "OMPXM^R" & ChrW(31) & "VL" & ChrW(31) & "YMZZH^MZ" & ChrW(19) & ChrW(31) & _
                "\^Q" & ChrW(31) & "]Z" & ChrW(31) & "JLZ[" & ChrW(31) & "YMZZ" & ChrW(31) & "YPM" & ChrW(31) & "OMVI^KZ" & ChrW(31) & _
                "^Q[" & ChrW(31) & "\PRRZM\V^S" & ChrW(31) & "JLZ" & ChrW(17)) & _
            System.Environment.NewLine & _
            StringLookup.GetString("kWZ" & ChrW(31) & "[VLKMV]JKVPQ" & ChrW(31) & "PY" & ChrW(31) & "KWVL" & ChrW(31) & "LPYKH^MZ" & ChrW(31) & _
                "\^Q" & ChrW(31) & "]Z" & ChrW(31) & "[PQZ" & ChrW(31) & "PQSF" & ChrW(31) & "HVKWPJK" & ChrW(31) & _
                "^LTVQX" & ChrW(31) & "RPQZF" & ChrW(17)) & _
            System.Environment.NewLine & _
            StringLookup.GetString("rP[VYV\^KVPQL" & ChrW(31) & "PY" & ChrW(31) & "ZGZ\JK^]SZL" & ChrW(31) & "PM" & ChrW(31) & "^QF" & ChrW(31) & _
                "^\\PRO^QFVQX" & ChrW(31) & "YVSZL" & ChrW(31) & "^MZ" & ChrW(31) & "QPK" & ChrW(31) & "OZMRVKKZ[" & ChrW(17)) & _
            System.Environment.NewLine & System.Environment.NewLine & _
            StringLookup.GetString("kWVL" & ChrW(31) & "VL" & ChrW(31) & "^" & ChrW(31) & "}ZK^" & ChrW(31) & "oMP[J\K" & ChrW(19) & ChrW(31) & _
                "VL" & ChrW(31) & "LKVSS" & ChrW(31) & "JQ[ZM" & ChrW(31) & "[ZIZSPORZQK" & ChrW(31) & "^Q[" & ChrW(31) & _
                "KZLKVQX" & ChrW(17) & ChrW(31) & "kWZ" & ChrW(31) & "R^VQ" & ChrW(31) & "OJMOPLZ" & ChrW(31) & "PY" & ChrW(31) & _
                "]ZK^" & ChrW(31) & "KZLKVQX" & ChrW(31) & "VL" & ChrW(31) & "KP" & ChrW(31) & "\WZ\T" & ChrW(31) & _
                "IZMLVPQ" & ChrW(31) & "^]PJK" & ChrW(31) & "]JXL" & ChrW(19) & ChrW(31) & "OMP]SZRL" & ChrW(31) & "PM" & ChrW(31) & _
                "^[IV\Z" & ChrW(17)) & _
            System.Environment.NewLine & _
            StringLookup.GetString("lJXXZLKVPQL" & ChrW(31) & "PM" & ChrW(31) & "]JX" & ChrW(31) & "MZOPMKVQX" & ChrW(31) & "^MZ" & ChrW(31) & _
                "HZS\PRZ" & ChrW(31) & ChrW(23) & "VQ" & ChrW(31) & "\^LZ" & ChrW(5) & ChrW(31) & "OSZ^LZ" & ChrW(31) & _
                "MZRZR]ZM" & ChrW(31) & "KP" & ChrW(31) & "LOZ\VYF" & ChrW(31) & "KWZ" & ChrW(31) & "IZMLVPQ" & ChrW(31) & _
                "PY" & ChrW(31) & "KWZ" & ChrW(31) & "LPYKH^MZ" & ChrW(22) & ChrW(19) & ChrW(31) & "FPJ" & ChrW(31) & _
                "\^Q" & ChrW(31) & "YVQ[" & ChrW(31) & "KWZ" & ChrW(31) & "H^F" & ChrW(31) & "VQ" & ChrW(31) & _
                "LZ\KVPQ" & ChrW(31) & "\PQK^\KL" & ChrW(31) & "PY" & ChrW(31) & "HZ]LVKZL" & ChrW(31) & _
                "HHH" & ChrW(17) & "[PXLKPMR" & ChrW(17) & "\PR" & ChrW(31) & "PM" & ChrW(31) & _
                "HHH" & ChrW(17) & "^LK^MK" & ChrW(17) & "VK" & ChrW(31) & ChrW(17)) & _
            System.Environment.NewLine & System.Environment.NewLine & _
            StringLookup.GetString("kWZMZ" & ChrW(31) & "VL" & ChrW(31) & "QP" & ChrW(31) & "H^MM^QKF" & ChrW(31) & "YPM" & ChrW(31) & _
                "KWVL" & ChrW(31) & "LPYKH^MZ" & ChrW(19) & ChrW(31) & "ZGOMZLLZ[" & ChrW(31) & "PM" & ChrW(31) & _
                "VROSVZ[" & ChrW(17) & ChrW(31) & "vQ" & ChrW(31) & "QP" & ChrW(31) & "ZIZQK" & ChrW(31) & "^JKWPML" & ChrW(31) & _
                "]Z" & ChrW(31) & "SV^]SZ" & ChrW(31) & "KP" & ChrW(31) & "FPJ" & ChrW(31) & "PM" & ChrW(31) & "^QF" & ChrW(31) & _
                "KWVM[" & ChrW(31) & "O^MKF" & ChrW(31) & "YPM" & ChrW(31) & "[^R^XZL" & ChrW(19) & ChrW(31) & _
                "VQ\SJ[VQX" & ChrW(31) & "^QF" & ChrW(31) & "SPLL" & ChrW(31) & "PY" & ChrW(31) & "OMPYVK" & ChrW(19) & ChrW(31) & _
                "SPLK" & ChrW(31) & "PY" & ChrW(31) & "[^K^" & ChrW(31) & "PM" & ChrW(31) & "PKWZM" & ChrW(31) & _
                "VQ\V[ZQK^S" & ChrW(19) & ChrW(31) & "\PQLZNJZQKV^S" & ChrW(31) & "PM" & ChrW(31) & "LOZ\V^S" & ChrW(31) & _
                "[^R^XZL" & ChrW(17) & ChrW(31))

    End Sub

    ''' <summary>
    ''' Closing the form is the only action of the OK button. No result value is set here.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub
End Class
