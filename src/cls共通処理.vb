''' <summary>
''' The screen definition records: each comma-separated definition in the XML file is parsed into
''' one of these by subXml_to_項目Data, and the input screen lays itself out from them.
''' </summary>
Namespace Global.cls共通処理

    ''' <summary>
    ''' One parsed command definition. The print-range screen holds an array of these in
    ''' gudtCommandData.
    ''' </summary>
    Public Structure udtCommandData
        Dim mstrConnand As String
    End Structure

    ''' <summary>
    ''' One input item. The print-range screen indexes gudt項目Data by item number and reads only the
    ''' name, mintFlag and the initial From and To values.
    ''' </summary>
    Public Structure udt項目Data
        Dim mstrName As String
        ''' <summary>
        ''' 1 shows the item's label, boxes and name label. Any other value hides them all.
        ''' </summary>
        Dim mintFlag As Integer
        Dim mintKey As Integer
        Dim mintPosX As Integer
        Dim mintPosY As Integer
        Dim mintIndex As Integer
        Dim mintTabStop As Integer
        Dim mintHome As Integer
        Dim mintOrder As Integer
        Dim mintNoteFlag As Integer
        Dim mstrNoteContents As String
        Dim mintToTxtFlag As Integer
        ''' <summary>
        ''' The initial range for numeric items. It is shown through CStr, so 0 appears as "0"
        ''' rather than as an empty box.
        ''' </summary>
        Dim mlngInitFrom As Long
        Dim mlngInitTo As Long
        ''' <summary>
        ''' The initial text for the text items 16, 25 and 26, which have no To box.
        ''' </summary>
        Dim mstrInitFrom As String
        Dim mstrInitTo As String
        Dim mintNnsMaxByte As Integer
        Dim mintCopyFlag As Integer
        Dim mstrMemo1 As String
        Dim mstrMemo2 As String
    End Structure

    ''' <summary>A check box or radio group: the group box, then eight boxes.</summary>
    Public Structure udtボックス項目Data
        ''' <summary>
        ''' 1 shows the group box. The boxes inside follow their own Flag fields, but they stay
        ''' unseen while the group is hidden.
        ''' </summary>
        Dim mintFlag As Integer
        ''' <summary>
        ''' Trimmed before it becomes the group's caption.
        ''' </summary>
        Dim mstrGbxNm As String
        Dim mintLocationX As Integer
        Dim mintLocationY As Integer
        Dim mintSizeWidth As Integer
        Dim mintSizeHeight As Integer
        ''' <summary>
        ''' Each box has five fields in this order: Flag (visible), X, Y, caption and _Chk (initial
        ''' tick). Box n is read into slot n-1 of the screen's arrays, so box 1 drives chk1_1 or
        ''' chk2_1.
        ''' </summary>
        Dim mblnchkNm1Flag As Boolean
        Dim mintchkNm1_X As Integer
        Dim mintchkNm1_Y As Integer
        Dim mstrchkNm1 As String
        ''' <summary>
        ''' Ticks are applied in a second pass, after every caption and visibility has been set.
        ''' </summary>
        Dim mblnchkNm1_Chk As Boolean
        Dim mblnchkNm2Flag As Boolean
        Dim mintchkNm2_X As Integer
        Dim mintchkNm2_Y As Integer
        Dim mstrchkNm2 As String
        Dim mblnchkNm2_Chk As Boolean
        Dim mblnchkNm3Flag As Boolean
        Dim mintchkNm3_X As Integer
        Dim mintchkNm3_Y As Integer
        Dim mstrchkNm3 As String
        Dim mblnchkNm3_Chk As Boolean
        Dim mblnchkNm4Flag As Boolean
        Dim mintchkNm4_X As Integer
        Dim mintchkNm4_Y As Integer
        Dim mstrchkNm4 As String
        Dim mblnchkNm4_Chk As Boolean
        Dim mblnchkNm5Flag As Boolean
        Dim mintchkNm5_X As Integer
        Dim mintchkNm5_Y As Integer
        Dim mstrchkNm5 As String
        Dim mblnchkNm5_Chk As Boolean
        Dim mblnchkNm6Flag As Boolean
        Dim mintchkNm6_X As Integer
        Dim mintchkNm6_Y As Integer
        Dim mstrchkNm6 As String
        Dim mblnchkNm6_Chk As Boolean
        Dim mblnchkNm7Flag As Boolean
        Dim mintchkNm7_X As Integer
        Dim mintchkNm7_Y As Integer
        Dim mstrchkNm7 As String
        Dim mblnchkNm7_Chk As Boolean
        Dim mblnchkNm8Flag As Boolean
        Dim mintchkNm8_X As Integer
        Dim mintchkNm8_Y As Integer
        Dim mstrchkNm8 As String
        Dim mblnchkNm8_Chk As Boolean
    End Structure

    ''' <summary>
    ''' Thirty header captions, numbered 1 to 30.
    ''' </summary>
    Public Structure udt帳票ヘッダー項目Data
        Dim mstrHeaderNm1 As String
        Dim mstrHeaderNm2 As String
        Dim mstrHeaderNm3 As String
        Dim mstrHeaderNm4 As String
        Dim mstrHeaderNm5 As String
        Dim mstrHeaderNm6 As String
        Dim mstrHeaderNm7 As String
        Dim mstrHeaderNm8 As String
        Dim mstrHeaderNm9 As String
        Dim mstrHeaderNm10 As String
        Dim mstrHeaderNm11 As String
        Dim mstrHeaderNm12 As String
        Dim mstrHeaderNm13 As String
        Dim mstrHeaderNm14 As String
        Dim mstrHeaderNm15 As String
        Dim mstrHeaderNm16 As String
        Dim mstrHeaderNm17 As String
        Dim mstrHeaderNm18 As String
        Dim mstrHeaderNm19 As String
        Dim mstrHeaderNm20 As String
        Dim mstrHeaderNm21 As String
        Dim mstrHeaderNm22 As String
        Dim mstrHeaderNm23 As String
        Dim mstrHeaderNm24 As String
        Dim mstrHeaderNm25 As String
        Dim mstrHeaderNm26 As String
        Dim mstrHeaderNm27 As String
        Dim mstrHeaderNm28 As String
        Dim mstrHeaderNm29 As String
        Dim mstrHeaderNm30 As String
    End Structure

End Namespace
