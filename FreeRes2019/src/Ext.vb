''' <summary>
''' Extension that selects a NumericUpDown's whole displayed text, from index zero onward.
''' </summary>
Module ext
    <System.Runtime.CompilerServices.Extension()>
    Sub SelectAll(ByVal myNumericUpDown As Windows.Forms.NumericUpDown)
        '全选所有
        myNumericUpDown.Select(0, myNumericUpDown.Text.Length)
    End Sub
End Module
