<System.ComponentModel.ToolboxItem(True)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Template_F0322MH
    Inherits GrapeCity.Win.MultiRow.Template

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'コンポーネント デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャはコンポーネント デザイナで必要です。
    'コンポーネント デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Border1 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell1_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border2 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell2_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border3 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell3_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border4 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell4_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border5 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell5_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border6 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell6_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border7 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell7_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border8 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell8_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border9 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell9_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border10 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell10_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border11 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell11_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border12 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell12_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border13 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell13_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border14 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell14_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border15 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell15_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border16 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell16_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border17 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell17_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border18 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell18_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border19 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell19_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border20 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell20_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border21 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell21_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border22 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell22_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border23 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim ColumnHeaderCell23_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border24 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim JAN_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border25 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim HINBAN_Style As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border26 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle1 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle2 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle3 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle4 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle5 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border27 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle6 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border28 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle7 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border29 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle8 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border30 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle9 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border31 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle10 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border32 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle11 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border33 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle12 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle13 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle14 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border34 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle15 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border35 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle16 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border36 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle17 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border37 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle18 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border38 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle19 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border39 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle20 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border40 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle21 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim Border41 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Me.ColumnHeaderSection1 = New GrapeCity.Win.MultiRow.ColumnHeaderSection()
        Me.ColumnHeaderCell1 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell2 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell3 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell4 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell5 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell6 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell7 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell8 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell9 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell10 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell11 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell12 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell13 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell14 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell15 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell16 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell17 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell18 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell19 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell20 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell21 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell22 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell23 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.JAN = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.HINBAN = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.KOSU = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.DKIN = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.UKIN = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.UKINS = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.chkDelete = New GrapeCity.Win.MultiRow.CheckBoxCell()
        Me.CM = New GrapeCity.Win.MultiRow.ButtonCell()
        Me.MAKER = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.BUMON = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.JAN_NM = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.TEIKA = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.KAKERITU = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.DKEI = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.UKEI = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.KISETU = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.TAG = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.MAISU = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.RowHeaderCell1 = New GrapeCity.Win.MultiRow.RowHeaderCell()
        Me.COLOR = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.SIZE = New GrapeCity.Win.MultiRow.TextBoxCell()
        Me.BUDUMIP = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.BUDUMIKIN = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        '
        'Row
        '
        Border1.Outline = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.Black)
        Me.Row.Border = Border1
        Me.Row.Cells.Add(Me.JAN)
        Me.Row.Cells.Add(Me.HINBAN)
        Me.Row.Cells.Add(Me.COLOR)
        Me.Row.Cells.Add(Me.SIZE)
        Me.Row.Cells.Add(Me.KOSU)
        Me.Row.Cells.Add(Me.DKIN)
        Me.Row.Cells.Add(Me.UKIN)
        Me.Row.Cells.Add(Me.UKINS)
        Me.Row.Cells.Add(Me.chkDelete)
        Me.Row.Cells.Add(Me.CM)
        Me.Row.Cells.Add(Me.MAKER)
        Me.Row.Cells.Add(Me.BUMON)
        Me.Row.Cells.Add(Me.JAN_NM)
        Me.Row.Cells.Add(Me.TEIKA)
        Me.Row.Cells.Add(Me.KAKERITU)
        Me.Row.Cells.Add(Me.DKEI)
        Me.Row.Cells.Add(Me.UKEI)
        Me.Row.Cells.Add(Me.KISETU)
        Me.Row.Cells.Add(Me.TAG)
        Me.Row.Cells.Add(Me.MAISU)
        Me.Row.Cells.Add(Me.RowHeaderCell1)
        Me.Row.Cells.Add(Me.BUDUMIP)
        Me.Row.Cells.Add(Me.BUDUMIKIN)
        Me.Row.Height = 40
        Me.Row.Width = 991
        '
        'ColumnHeaderSection1
        '
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell1)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell2)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell3)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell4)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell5)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell6)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell7)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell8)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell9)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell10)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell11)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell12)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell13)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell14)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell15)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell16)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell17)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell18)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell19)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell20)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell21)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell22)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell23)
        Me.ColumnHeaderSection1.Height = 44
        Me.ColumnHeaderSection1.Name = "ColumnHeaderSection1"
        Me.ColumnHeaderSection1.Width = 991
        '
        'ColumnHeaderCell1
        '
        Me.ColumnHeaderCell1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell1.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell1.Location = New System.Drawing.Point(30, 0)
        Me.ColumnHeaderCell1.Name = "ColumnHeaderCell1"
        Me.ColumnHeaderCell1.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell1.Size = New System.Drawing.Size(122, 22)
        ColumnHeaderCell1_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell1_Style.Border = Border2
        ColumnHeaderCell1_Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell1_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell1_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell1_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell1_Style.TextAngle = 0.0!
        ColumnHeaderCell1_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell1_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell1_Style.TextIndent = 0
        ColumnHeaderCell1_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell1.Style = ColumnHeaderCell1_Style
        Me.ColumnHeaderCell1.TabIndex = 0
        Me.ColumnHeaderCell1.Value = "商品コード*"
        '
        'ColumnHeaderCell2
        '
        Me.ColumnHeaderCell2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell2.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell2.Location = New System.Drawing.Point(152, 0)
        Me.ColumnHeaderCell2.Name = "ColumnHeaderCell2"
        Me.ColumnHeaderCell2.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell2.Size = New System.Drawing.Size(131, 22)
        ColumnHeaderCell2_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell2_Style.Border = Border3
        ColumnHeaderCell2_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell2_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell2_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell2_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell2_Style.TextAngle = 0.0!
        ColumnHeaderCell2_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell2_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell2_Style.TextIndent = 0
        ColumnHeaderCell2_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell2.Style = ColumnHeaderCell2_Style
        Me.ColumnHeaderCell2.TabIndex = 0
        Me.ColumnHeaderCell2.Value = "品　番"
        '
        'ColumnHeaderCell3
        '
        Me.ColumnHeaderCell3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell3.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell3.Location = New System.Drawing.Point(283, 0)
        Me.ColumnHeaderCell3.Name = "ColumnHeaderCell3"
        Me.ColumnHeaderCell3.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell3.Size = New System.Drawing.Size(115, 22)
        ColumnHeaderCell3_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell3_Style.Border = Border4
        ColumnHeaderCell3_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell3_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell3_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell3_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell3_Style.TextAngle = 0.0!
        ColumnHeaderCell3_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell3_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell3_Style.TextIndent = 0
        ColumnHeaderCell3_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell3.Style = ColumnHeaderCell3_Style
        Me.ColumnHeaderCell3.TabIndex = 0
        Me.ColumnHeaderCell3.Value = "カラー"
        '
        'ColumnHeaderCell4
        '
        Me.ColumnHeaderCell4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell4.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell4.Location = New System.Drawing.Point(398, 0)
        Me.ColumnHeaderCell4.Name = "ColumnHeaderCell4"
        Me.ColumnHeaderCell4.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell4.Size = New System.Drawing.Size(115, 22)
        ColumnHeaderCell4_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell4_Style.Border = Border5
        ColumnHeaderCell4_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell4_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell4_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell4_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell4_Style.TextAngle = 0.0!
        ColumnHeaderCell4_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell4_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell4_Style.TextIndent = 0
        ColumnHeaderCell4_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell4.Style = ColumnHeaderCell4_Style
        Me.ColumnHeaderCell4.TabIndex = 0
        Me.ColumnHeaderCell4.Value = "サイズ"
        '
        'ColumnHeaderCell5
        '
        Me.ColumnHeaderCell5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell5.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell5.Location = New System.Drawing.Point(590, 0)
        Me.ColumnHeaderCell5.Name = "ColumnHeaderCell5"
        Me.ColumnHeaderCell5.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell5.Size = New System.Drawing.Size(64, 22)
        ColumnHeaderCell5_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell5_Style.Border = Border6
        ColumnHeaderCell5_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell5_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell5_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell5_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell5_Style.TextAngle = 0.0!
        ColumnHeaderCell5_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell5_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell5_Style.TextIndent = 0
        ColumnHeaderCell5_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell5.Style = ColumnHeaderCell5_Style
        Me.ColumnHeaderCell5.TabIndex = 0
        Me.ColumnHeaderCell5.Value = "数量"
        '
        'ColumnHeaderCell6
        '
        Me.ColumnHeaderCell6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell6.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell6.Location = New System.Drawing.Point(654, 0)
        Me.ColumnHeaderCell6.Name = "ColumnHeaderCell6"
        Me.ColumnHeaderCell6.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell6.Size = New System.Drawing.Size(96, 22)
        ColumnHeaderCell6_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell6_Style.Border = Border7
        ColumnHeaderCell6_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell6_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell6_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell6_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell6_Style.TextAngle = 0.0!
        ColumnHeaderCell6_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell6_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell6_Style.TextIndent = 0
        ColumnHeaderCell6_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell6.Style = ColumnHeaderCell6_Style
        Me.ColumnHeaderCell6.TabIndex = 0
        Me.ColumnHeaderCell6.Value = "原単価"
        '
        'ColumnHeaderCell7
        '
        Me.ColumnHeaderCell7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell7.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell7.Location = New System.Drawing.Point(750, 0)
        Me.ColumnHeaderCell7.Name = "ColumnHeaderCell7"
        Me.ColumnHeaderCell7.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell7.Size = New System.Drawing.Size(96, 22)
        ColumnHeaderCell7_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell7_Style.Border = Border8
        ColumnHeaderCell7_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell7_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell7_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell7_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell7_Style.TextAngle = 0.0!
        ColumnHeaderCell7_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell7_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell7_Style.TextIndent = 0
        ColumnHeaderCell7_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell7.Style = ColumnHeaderCell7_Style
        Me.ColumnHeaderCell7.TabIndex = 0
        Me.ColumnHeaderCell7.Value = "売単価(税抜)"
        '
        'ColumnHeaderCell8
        '
        Me.ColumnHeaderCell8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell8.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell8.Location = New System.Drawing.Point(846, 0)
        Me.ColumnHeaderCell8.Name = "ColumnHeaderCell8"
        Me.ColumnHeaderCell8.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell8.Size = New System.Drawing.Size(96, 22)
        ColumnHeaderCell8_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell8_Style.Border = Border9
        ColumnHeaderCell8_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell8_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell8_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell8_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell8_Style.TextAngle = 0.0!
        ColumnHeaderCell8_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell8_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell8_Style.TextIndent = 0
        ColumnHeaderCell8_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell8.Style = ColumnHeaderCell8_Style
        Me.ColumnHeaderCell8.TabIndex = 0
        Me.ColumnHeaderCell8.Value = "売単価(税込)"
        '
        'ColumnHeaderCell9
        '
        Me.ColumnHeaderCell9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell9.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell9.Location = New System.Drawing.Point(942, 0)
        Me.ColumnHeaderCell9.Name = "ColumnHeaderCell9"
        Me.ColumnHeaderCell9.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell9.Size = New System.Drawing.Size(49, 22)
        ColumnHeaderCell9_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell9_Style.Border = Border10
        ColumnHeaderCell9_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell9_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell9_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell9_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell9_Style.TextAngle = 0.0!
        ColumnHeaderCell9_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell9_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell9_Style.TextIndent = 0
        ColumnHeaderCell9_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell9.Style = ColumnHeaderCell9_Style
        Me.ColumnHeaderCell9.TabIndex = 0
        Me.ColumnHeaderCell9.Value = "取消"
        '
        'ColumnHeaderCell10
        '
        Me.ColumnHeaderCell10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell10.Location = New System.Drawing.Point(30, 22)
        Me.ColumnHeaderCell10.Name = "ColumnHeaderCell10"
        Me.ColumnHeaderCell10.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell10.Size = New System.Drawing.Size(38, 22)
        ColumnHeaderCell10_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell10_Style.Border = Border11
        ColumnHeaderCell10_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell10_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell10_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell10_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell10_Style.TextAngle = 0.0!
        ColumnHeaderCell10_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell10_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell10_Style.TextIndent = 0
        ColumnHeaderCell10_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell10.Style = ColumnHeaderCell10_Style
        Me.ColumnHeaderCell10.TabIndex = 0
        Me.ColumnHeaderCell10.Value = "CM"
        '
        'ColumnHeaderCell11
        '
        Me.ColumnHeaderCell11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell11.Location = New System.Drawing.Point(68, 22)
        Me.ColumnHeaderCell11.Name = "ColumnHeaderCell11"
        Me.ColumnHeaderCell11.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell11.Size = New System.Drawing.Size(84, 22)
        ColumnHeaderCell11_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell11_Style.Border = Border12
        ColumnHeaderCell11_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell11_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell11_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell11_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell11_Style.TextAngle = 0.0!
        ColumnHeaderCell11_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell11_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell11_Style.TextIndent = 0
        ColumnHeaderCell11_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell11.Style = ColumnHeaderCell11_Style
        Me.ColumnHeaderCell11.TabIndex = 0
        Me.ColumnHeaderCell11.Value = "メーカー*"
        '
        'ColumnHeaderCell12
        '
        Me.ColumnHeaderCell12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell12.Location = New System.Drawing.Point(152, 22)
        Me.ColumnHeaderCell12.Name = "ColumnHeaderCell12"
        Me.ColumnHeaderCell12.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell12.Size = New System.Drawing.Size(43, 22)
        ColumnHeaderCell12_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell12_Style.Border = Border13
        ColumnHeaderCell12_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell12_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell12_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell12_Style.TextAdjustment = GrapeCity.Win.MultiRow.TextAdjustment.GridFitAlways
        ColumnHeaderCell12_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell12_Style.TextAngle = 0.0!
        ColumnHeaderCell12_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell12_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell12_Style.TextIndent = 0
        ColumnHeaderCell12_Style.UseCompatibleTextRendering = GrapeCity.Win.MultiRow.MultiRowTriState.False
        ColumnHeaderCell12_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell12.Style = ColumnHeaderCell12_Style
        Me.ColumnHeaderCell12.TabIndex = 0
        Me.ColumnHeaderCell12.Value = "部門*"
        '
        'ColumnHeaderCell13
        '
        Me.ColumnHeaderCell13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell13.Location = New System.Drawing.Point(195, 22)
        Me.ColumnHeaderCell13.Name = "ColumnHeaderCell13"
        Me.ColumnHeaderCell13.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell13.Size = New System.Drawing.Size(203, 22)
        ColumnHeaderCell13_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell13_Style.Border = Border14
        ColumnHeaderCell13_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell13_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell13_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell13_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell13_Style.TextAngle = 0.0!
        ColumnHeaderCell13_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell13_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell13_Style.TextIndent = 0
        ColumnHeaderCell13_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell13.Style = ColumnHeaderCell13_Style
        Me.ColumnHeaderCell13.TabIndex = 0
        Me.ColumnHeaderCell13.Value = "商品名称"
        '
        'ColumnHeaderCell14
        '
        Me.ColumnHeaderCell14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell14.Location = New System.Drawing.Point(398, 22)
        Me.ColumnHeaderCell14.Name = "ColumnHeaderCell14"
        Me.ColumnHeaderCell14.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell14.Size = New System.Drawing.Size(115, 22)
        ColumnHeaderCell14_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell14_Style.Border = Border15
        ColumnHeaderCell14_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell14_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell14_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell14_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell14_Style.TextAngle = 0.0!
        ColumnHeaderCell14_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell14_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell14_Style.TextIndent = 0
        ColumnHeaderCell14_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell14.Style = ColumnHeaderCell14_Style
        Me.ColumnHeaderCell14.TabIndex = 0
        Me.ColumnHeaderCell14.Value = "定　価"
        '
        'ColumnHeaderCell15
        '
        Me.ColumnHeaderCell15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell15.Location = New System.Drawing.Point(590, 22)
        Me.ColumnHeaderCell15.Name = "ColumnHeaderCell15"
        Me.ColumnHeaderCell15.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell15.Size = New System.Drawing.Size(64, 22)
        ColumnHeaderCell15_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell15_Style.Border = Border16
        ColumnHeaderCell15_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell15_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell15_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell15_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell15_Style.TextAngle = 0.0!
        ColumnHeaderCell15_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell15_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell15_Style.TextIndent = 0
        ColumnHeaderCell15_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell15.Style = ColumnHeaderCell15_Style
        Me.ColumnHeaderCell15.TabIndex = 0
        Me.ColumnHeaderCell15.Value = "掛率"
        '
        'ColumnHeaderCell16
        '
        Me.ColumnHeaderCell16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell16.Location = New System.Drawing.Point(654, 22)
        Me.ColumnHeaderCell16.Name = "ColumnHeaderCell16"
        Me.ColumnHeaderCell16.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell16.Size = New System.Drawing.Size(96, 22)
        ColumnHeaderCell16_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell16_Style.Border = Border17
        ColumnHeaderCell16_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell16_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell16_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell16_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell16_Style.TextAngle = 0.0!
        ColumnHeaderCell16_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell16_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell16_Style.TextIndent = 0
        ColumnHeaderCell16_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell16.Style = ColumnHeaderCell16_Style
        Me.ColumnHeaderCell16.TabIndex = 0
        Me.ColumnHeaderCell16.Value = "原価金額"
        '
        'ColumnHeaderCell17
        '
        Me.ColumnHeaderCell17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell17.Location = New System.Drawing.Point(750, 22)
        Me.ColumnHeaderCell17.Name = "ColumnHeaderCell17"
        Me.ColumnHeaderCell17.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell17.Size = New System.Drawing.Size(96, 22)
        ColumnHeaderCell17_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell17_Style.Border = Border18
        ColumnHeaderCell17_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell17_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell17_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell17_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell17_Style.TextAngle = 0.0!
        ColumnHeaderCell17_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell17_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell17_Style.TextIndent = 0
        ColumnHeaderCell17_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell17.Style = ColumnHeaderCell17_Style
        Me.ColumnHeaderCell17.TabIndex = 0
        Me.ColumnHeaderCell17.Value = "売価金額"
        '
        'ColumnHeaderCell18
        '
        Me.ColumnHeaderCell18.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell18.Location = New System.Drawing.Point(846, 22)
        Me.ColumnHeaderCell18.Name = "ColumnHeaderCell18"
        Me.ColumnHeaderCell18.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell18.Size = New System.Drawing.Size(45, 22)
        ColumnHeaderCell18_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell18_Style.Border = Border19
        ColumnHeaderCell18_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell18_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell18_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell18_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell18_Style.TextAngle = 0.0!
        ColumnHeaderCell18_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell18_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell18_Style.TextIndent = 0
        ColumnHeaderCell18_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell18.Style = ColumnHeaderCell18_Style
        Me.ColumnHeaderCell18.TabIndex = 0
        Me.ColumnHeaderCell18.Value = "季節*"
        '
        'ColumnHeaderCell19
        '
        Me.ColumnHeaderCell19.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell19.Location = New System.Drawing.Point(891, 22)
        Me.ColumnHeaderCell19.Name = "ColumnHeaderCell19"
        Me.ColumnHeaderCell19.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell19.Size = New System.Drawing.Size(51, 22)
        ColumnHeaderCell19_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell19_Style.Border = Border20
        ColumnHeaderCell19_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell19_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell19_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell19_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell19_Style.TextAngle = 0.0!
        ColumnHeaderCell19_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell19_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell19_Style.TextIndent = 0
        ColumnHeaderCell19_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell19.Style = ColumnHeaderCell19_Style
        Me.ColumnHeaderCell19.TabIndex = 0
        Me.ColumnHeaderCell19.Value = "タグ*"
        '
        'ColumnHeaderCell20
        '
        Me.ColumnHeaderCell20.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell20.Location = New System.Drawing.Point(942, 22)
        Me.ColumnHeaderCell20.Name = "ColumnHeaderCell20"
        Me.ColumnHeaderCell20.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell20.Size = New System.Drawing.Size(49, 22)
        ColumnHeaderCell20_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell20_Style.Border = Border21
        ColumnHeaderCell20_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell20_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell20_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell20_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell20_Style.TextAngle = 0.0!
        ColumnHeaderCell20_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell20_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell20_Style.TextIndent = 0
        ColumnHeaderCell20_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell20.Style = ColumnHeaderCell20_Style
        Me.ColumnHeaderCell20.TabIndex = 0
        Me.ColumnHeaderCell20.Value = "枚数"
        '
        'ColumnHeaderCell21
        '
        Me.ColumnHeaderCell21.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell21.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell21.Location = New System.Drawing.Point(0, 0)
        Me.ColumnHeaderCell21.Name = "ColumnHeaderCell21"
        Me.ColumnHeaderCell21.ResizeMode = GrapeCity.Win.MultiRow.ResizeMode.None
        Me.ColumnHeaderCell21.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.ColumnHeader
        Me.ColumnHeaderCell21.Size = New System.Drawing.Size(30, 44)
        ColumnHeaderCell21_Style.BackColor = System.Drawing.SystemColors.Control
        ColumnHeaderCell21_Style.Border = Border22
        ColumnHeaderCell21_Style.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell21_Style.ForeColor = System.Drawing.SystemColors.ControlText
        ColumnHeaderCell21_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell21_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell21_Style.TextAngle = 0.0!
        ColumnHeaderCell21_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell21_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell21_Style.TextIndent = 0
        ColumnHeaderCell21_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell21.Style = ColumnHeaderCell21_Style
        Me.ColumnHeaderCell21.TabIndex = 0
        '
        'ColumnHeaderCell22
        '
        Me.ColumnHeaderCell22.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell22.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell22.Location = New System.Drawing.Point(513, 0)
        Me.ColumnHeaderCell22.Name = "ColumnHeaderCell22"
        Me.ColumnHeaderCell22.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell22.Size = New System.Drawing.Size(77, 22)
        ColumnHeaderCell22_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell22_Style.Border = Border23
        ColumnHeaderCell22_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell22_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell22_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell22_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell22_Style.TextAngle = 0.0!
        ColumnHeaderCell22_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell22_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell22_Style.TextIndent = 0
        ColumnHeaderCell22_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell22.Style = ColumnHeaderCell22_Style
        Me.ColumnHeaderCell22.TabIndex = 0
        Me.ColumnHeaderCell22.Value = "％歩積み"
        '
        'ColumnHeaderCell23
        '
        Me.ColumnHeaderCell23.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell23.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell23.Location = New System.Drawing.Point(513, 22)
        Me.ColumnHeaderCell23.Name = "ColumnHeaderCell23"
        Me.ColumnHeaderCell23.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.None
        Me.ColumnHeaderCell23.Size = New System.Drawing.Size(77, 22)
        ColumnHeaderCell23_Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ColumnHeaderCell23_Style.Border = Border24
        ColumnHeaderCell23_Style.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ColumnHeaderCell23_Style.ForeColor = System.Drawing.SystemColors.Info
        ColumnHeaderCell23_Style.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell23_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        ColumnHeaderCell23_Style.TextAngle = 0.0!
        ColumnHeaderCell23_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        ColumnHeaderCell23_Style.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        ColumnHeaderCell23_Style.TextIndent = 0
        ColumnHeaderCell23_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.ColumnHeaderCell23.Style = ColumnHeaderCell23_Style
        Me.ColumnHeaderCell23.TabIndex = 0
        Me.ColumnHeaderCell23.Value = "金額歩積み"
        '
        'JAN
        '
        Me.JAN.HighlightText = True
        Me.JAN.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.JAN.InterceptArrowKeys = False
        Me.JAN.Location = New System.Drawing.Point(30, 0)
        Me.JAN.Maximum = New Decimal(New Integer() {276447231, 23283, 0, 0})
        Me.JAN.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.JAN.Name = "JAN"
        Me.JAN.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.JAN.ShowSpinButtonInEditState = False
        Me.JAN.Size = New System.Drawing.Size(122, 20)
        JAN_Style.BackColor = System.Drawing.SystemColors.Window
        Border25.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border25.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border25.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        JAN_Style.Border = Border25
        JAN_Style.DisabledForeColor = System.Drawing.Color.Black
        JAN_Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        JAN_Style.ForeColor = System.Drawing.SystemColors.WindowText
        JAN_Style.ImeMode = System.Windows.Forms.ImeMode.Off
        JAN_Style.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        JAN_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        JAN_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        Me.JAN.Style = JAN_Style
        Me.JAN.TabIndex = 0
        Me.JAN.Value = 0R
        '
        'HINBAN
        '
        Me.HINBAN.HighlightText = True
        Me.HINBAN.Location = New System.Drawing.Point(152, 0)
        Me.HINBAN.MaxLength = 15
        Me.HINBAN.Name = "HINBAN"
        Me.HINBAN.Size = New System.Drawing.Size(131, 20)
        HINBAN_Style.BackColor = System.Drawing.SystemColors.Window
        Border26.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border26.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border26.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        HINBAN_Style.Border = Border26
        HINBAN_Style.DisabledForeColor = System.Drawing.Color.Black
        HINBAN_Style.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        HINBAN_Style.ForeColor = System.Drawing.SystemColors.WindowText
        HINBAN_Style.ImeMode = System.Windows.Forms.ImeMode.Off
        HINBAN_Style.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        HINBAN_Style.Multiline = GrapeCity.Win.MultiRow.MultiRowTriState.True
        HINBAN_Style.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleLeft
        HINBAN_Style.TextAngle = 0.0!
        HINBAN_Style.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        HINBAN_Style.TextIndent = 0
        HINBAN_Style.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.HINBAN.Style = HINBAN_Style
        Me.HINBAN.TabIndex = 2
        '
        'KOSU
        '
        Me.KOSU.HighlightText = True
        Me.KOSU.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.KOSU.InterceptArrowKeys = False
        Me.KOSU.Location = New System.Drawing.Point(590, 0)
        Me.KOSU.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.KOSU.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.KOSU.Name = "KOSU"
        Me.KOSU.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.KOSU.ShowSpinButtonInEditState = False
        Me.KOSU.Size = New System.Drawing.Size(64, 20)
        CellStyle1.DisabledForeColor = System.Drawing.Color.Black
        CellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle1.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle1.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        Me.KOSU.Style = CellStyle1
        Me.KOSU.TabIndex = 8
        Me.KOSU.ThousandsSeparator = True
        Me.KOSU.Value = 0R
        '
        'DKIN
        '
        Me.DKIN.HighlightText = True
        Me.DKIN.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.DKIN.InterceptArrowKeys = False
        Me.DKIN.Location = New System.Drawing.Point(654, 0)
        Me.DKIN.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.DKIN.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.DKIN.Name = "DKIN"
        Me.DKIN.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.DKIN.ShowSpinButtonInEditState = False
        Me.DKIN.Size = New System.Drawing.Size(96, 20)
        CellStyle2.DisabledForeColor = System.Drawing.Color.Black
        CellStyle2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle2.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle2.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        Me.DKIN.Style = CellStyle2
        Me.DKIN.TabIndex = 9
        Me.DKIN.ThousandsSeparator = True
        Me.DKIN.Value = 0R
        '
        'UKIN
        '
        Me.UKIN.HighlightText = True
        Me.UKIN.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UKIN.InterceptArrowKeys = False
        Me.UKIN.Location = New System.Drawing.Point(750, 0)
        Me.UKIN.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.UKIN.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.UKIN.Name = "UKIN"
        Me.UKIN.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.UKIN.ShowSpinButtonInEditState = False
        Me.UKIN.Size = New System.Drawing.Size(96, 20)
        CellStyle3.DisabledForeColor = System.Drawing.Color.Black
        CellStyle3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle3.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle3.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        Me.UKIN.Style = CellStyle3
        Me.UKIN.TabIndex = 10
        Me.UKIN.ThousandsSeparator = True
        Me.UKIN.Value = 0R
        '
        'UKINS
        '
        Me.UKINS.HighlightText = True
        Me.UKINS.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UKINS.InterceptArrowKeys = False
        Me.UKINS.Location = New System.Drawing.Point(846, 0)
        Me.UKINS.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.UKINS.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.UKINS.Name = "UKINS"
        Me.UKINS.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.UKINS.ShowSpinButtonInEditState = False
        Me.UKINS.Size = New System.Drawing.Size(96, 20)
        CellStyle4.DisabledForeColor = System.Drawing.Color.Black
        CellStyle4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle4.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle4.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        Me.UKINS.Style = CellStyle4
        Me.UKINS.TabIndex = 11
        Me.UKINS.ThousandsSeparator = True
        Me.UKINS.Value = 0R
        '
        'chkDelete
        '
        Me.chkDelete.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDelete.Location = New System.Drawing.Point(942, 0)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Size = New System.Drawing.Size(49, 20)
        CellStyle5.BackColor = System.Drawing.SystemColors.Window
        Border27.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border27.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border27.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border27.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle5.Border = Border27
        CellStyle5.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CellStyle5.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle5.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle5.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        CellStyle5.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.False
        Me.chkDelete.Style = CellStyle5
        Me.chkDelete.TabIndex = 15
        Me.chkDelete.TabStop = False
        Me.chkDelete.Text = ""
        Me.chkDelete.TrueValue = "1"
        Me.chkDelete.Value = False
        '
        'CM
        '
        Me.CM.Location = New System.Drawing.Point(30, 20)
        Me.CM.Name = "CM"
        Me.CM.Size = New System.Drawing.Size(38, 20)
        CellStyle6.BackColor = System.Drawing.SystemColors.Window
        Border28.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border28.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border28.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border28.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle6.Border = Border28
        CellStyle6.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle6.ForeColor = System.Drawing.Color.Fuchsia
        CellStyle6.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleLeft
        CellStyle6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CellStyle6.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        CellStyle6.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle6.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        CellStyle6.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle6.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.False
        Me.CM.Style = CellStyle6
        Me.CM.TabIndex = 16
        Me.CM.TabStop = False
        Me.CM.Value = "CM"
        '
        'MAKER
        '
        Me.MAKER.HighlightText = True
        Me.MAKER.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MAKER.InterceptArrowKeys = False
        Me.MAKER.Location = New System.Drawing.Point(68, 20)
        Me.MAKER.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.MAKER.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MAKER.Name = "MAKER"
        Me.MAKER.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.MAKER.ShowSpinButtonInEditState = False
        Me.MAKER.Size = New System.Drawing.Size(84, 20)
        CellStyle7.BackColor = System.Drawing.SystemColors.Window
        Border29.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border29.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border29.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border29.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle7.Border = Border29
        CellStyle7.DisabledForeColor = System.Drawing.Color.Black
        CellStyle7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle7.ImeMode = System.Windows.Forms.ImeMode.Disable
        CellStyle7.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle7.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle7.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        Me.MAKER.Style = CellStyle7
        Me.MAKER.TabIndex = 1
        Me.MAKER.Value = 0R
        '
        'BUMON
        '
        Me.BUMON.HighlightText = True
        Me.BUMON.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BUMON.InterceptArrowKeys = False
        Me.BUMON.Location = New System.Drawing.Point(152, 20)
        Me.BUMON.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.BUMON.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BUMON.Name = "BUMON"
        Me.BUMON.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.BUMON.ShowSpinButtonInEditState = False
        Me.BUMON.Size = New System.Drawing.Size(43, 20)
        CellStyle8.BackColor = System.Drawing.SystemColors.Window
        Border30.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border30.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border30.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border30.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle8.Border = Border30
        CellStyle8.DisabledForeColor = System.Drawing.Color.Black
        CellStyle8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle8.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle8.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle8.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle8.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        Me.BUMON.Style = CellStyle8
        Me.BUMON.TabIndex = 3
        Me.BUMON.Value = 0R
        '
        'JAN_NM
        '
        Me.JAN_NM.HighlightText = True
        Me.JAN_NM.Location = New System.Drawing.Point(195, 20)
        Me.JAN_NM.MaxLength = 20
        Me.JAN_NM.Name = "JAN_NM"
        Me.JAN_NM.Size = New System.Drawing.Size(203, 20)
        CellStyle9.BackColor = System.Drawing.SystemColors.Window
        Border31.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border31.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border31.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle9.Border = Border31
        CellStyle9.DisabledForeColor = System.Drawing.Color.Black
        CellStyle9.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle9.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        CellStyle9.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle9.Multiline = GrapeCity.Win.MultiRow.MultiRowTriState.True
        CellStyle9.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleLeft
        CellStyle9.TextAngle = 0.0!
        CellStyle9.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        CellStyle9.TextIndent = 0
        CellStyle9.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.JAN_NM.Style = CellStyle9
        Me.JAN_NM.TabIndex = 4
        '
        'TEIKA
        '
        Me.TEIKA.HighlightText = True
        Me.TEIKA.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.TEIKA.InterceptArrowKeys = False
        Me.TEIKA.Location = New System.Drawing.Point(398, 20)
        Me.TEIKA.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.TEIKA.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.TEIKA.Name = "TEIKA"
        Me.TEIKA.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.TEIKA.ShowSpinButtonInEditState = False
        Me.TEIKA.Size = New System.Drawing.Size(115, 20)
        CellStyle10.BackColor = System.Drawing.SystemColors.Window
        Border32.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border32.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border32.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border32.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle10.Border = Border32
        CellStyle10.DisabledForeColor = System.Drawing.Color.Black
        CellStyle10.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle10.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle10.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle10.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle10.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        Me.TEIKA.Style = CellStyle10
        Me.TEIKA.TabIndex = 7
        Me.TEIKA.ThousandsSeparator = True
        Me.TEIKA.Value = 0R
        '
        'KAKERITU
        '
        Me.KAKERITU.DecimalPlaces = 2
        Me.KAKERITU.HighlightText = True
        Me.KAKERITU.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.KAKERITU.InterceptArrowKeys = False
        Me.KAKERITU.Location = New System.Drawing.Point(590, 20)
        Me.KAKERITU.Maximum = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.KAKERITU.Minimum = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.KAKERITU.Name = "KAKERITU"
        Me.KAKERITU.Selectable = False
        Me.KAKERITU.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.KAKERITU.ShowSpinButtonInEditState = False
        Me.KAKERITU.Size = New System.Drawing.Size(64, 20)
        CellStyle11.BackColor = System.Drawing.SystemColors.Window
        Border33.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border33.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border33.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border33.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle11.Border = Border33
        CellStyle11.DisabledForeColor = System.Drawing.Color.Black
        CellStyle11.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CellStyle11.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle11.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle11.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        Me.KAKERITU.Style = CellStyle11
        Me.KAKERITU.TabIndex = 0
        Me.KAKERITU.Value = 0R
        '
        'DKEI
        '
        Me.DKEI.HighlightText = True
        Me.DKEI.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.DKEI.InterceptArrowKeys = False
        Me.DKEI.Location = New System.Drawing.Point(654, 20)
        Me.DKEI.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.DKEI.Minimum = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.DKEI.Name = "DKEI"
        Me.DKEI.Selectable = False
        Me.DKEI.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.DKEI.ShowSpinButtonInEditState = False
        Me.DKEI.Size = New System.Drawing.Size(96, 20)
        CellStyle12.DisabledForeColor = System.Drawing.Color.Black
        CellStyle12.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle12.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle12.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        Me.DKEI.Style = CellStyle12
        Me.DKEI.TabIndex = 0
        Me.DKEI.ThousandsSeparator = True
        Me.DKEI.Value = 0R
        '
        'UKEI
        '
        Me.UKEI.HighlightText = True
        Me.UKEI.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UKEI.InterceptArrowKeys = False
        Me.UKEI.Location = New System.Drawing.Point(750, 20)
        Me.UKEI.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.UKEI.Minimum = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.UKEI.Name = "UKEI"
        Me.UKEI.Selectable = False
        Me.UKEI.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.UKEI.ShowSpinButtonInEditState = False
        Me.UKEI.Size = New System.Drawing.Size(96, 20)
        CellStyle13.DisabledForeColor = System.Drawing.Color.Black
        CellStyle13.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle13.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle13.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        Me.UKEI.Style = CellStyle13
        Me.UKEI.TabIndex = 0
        Me.UKEI.ThousandsSeparator = True
        Me.UKEI.Value = 0R
        '
        'KISETU
        '
        Me.KISETU.HighlightText = True
        Me.KISETU.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.KISETU.InterceptArrowKeys = False
        Me.KISETU.Location = New System.Drawing.Point(846, 20)
        Me.KISETU.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.KISETU.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.KISETU.Name = "KISETU"
        Me.KISETU.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.KISETU.ShowSpinButtonInEditState = False
        Me.KISETU.Size = New System.Drawing.Size(45, 20)
        CellStyle14.BackColor = System.Drawing.SystemColors.Window
        Border34.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border34.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border34.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border34.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle14.Border = Border34
        CellStyle14.DisabledForeColor = System.Drawing.Color.Black
        CellStyle14.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle14.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle14.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle14.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle14.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        Me.KISETU.Style = CellStyle14
        Me.KISETU.TabIndex = 12
        Me.KISETU.Value = 0R
        '
        'TAG
        '
        Me.TAG.HighlightText = True
        Me.TAG.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.TAG.InterceptArrowKeys = False
        Me.TAG.Location = New System.Drawing.Point(891, 20)
        Me.TAG.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.TAG.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.TAG.Name = "TAG"
        Me.TAG.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.TAG.ShowSpinButtonInEditState = False
        Me.TAG.Size = New System.Drawing.Size(51, 20)
        CellStyle15.BackColor = System.Drawing.SystemColors.Window
        Border35.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border35.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border35.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border35.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle15.Border = Border35
        CellStyle15.DisabledForeColor = System.Drawing.Color.Black
        CellStyle15.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle15.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle15.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle15.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle15.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        Me.TAG.Style = CellStyle15
        Me.TAG.TabIndex = 13
        Me.TAG.Value = 0R
        '
        'MAISU
        '
        Me.MAISU.HighlightText = True
        Me.MAISU.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MAISU.InterceptArrowKeys = False
        Me.MAISU.Location = New System.Drawing.Point(942, 20)
        Me.MAISU.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.MAISU.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MAISU.Name = "MAISU"
        Me.MAISU.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.MAISU.ShowSpinButtonInEditState = False
        Me.MAISU.Size = New System.Drawing.Size(49, 20)
        CellStyle16.BackColor = System.Drawing.SystemColors.Window
        Border36.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border36.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border36.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border36.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle16.Border = Border36
        CellStyle16.DisabledForeColor = System.Drawing.Color.Black
        CellStyle16.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle16.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle16.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle16.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle16.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        Me.MAISU.Style = CellStyle16
        Me.MAISU.TabIndex = 14
        Me.MAISU.ThousandsSeparator = True
        Me.MAISU.Value = 0R
        '
        'RowHeaderCell1
        '
        Me.RowHeaderCell1.Location = New System.Drawing.Point(0, 0)
        Me.RowHeaderCell1.Name = "RowHeaderCell1"
        Me.RowHeaderCell1.ShowIndicator = False
        Me.RowHeaderCell1.Size = New System.Drawing.Size(30, 40)
        CellStyle17.BackColor = System.Drawing.SystemColors.Control
        CellStyle17.Border = Border37
        CellStyle17.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        CellStyle17.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle17.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle17.TextAngle = 0.0!
        CellStyle17.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        CellStyle17.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.TextBeforeImage
        CellStyle17.TextIndent = 0
        CellStyle17.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.True
        Me.RowHeaderCell1.Style = CellStyle17
        Me.RowHeaderCell1.TabIndex = 0
        Me.RowHeaderCell1.ValueFormat = "%1%"
        '
        'COLOR
        '
        Me.COLOR.HighlightText = True
        Me.COLOR.Location = New System.Drawing.Point(283, 0)
        Me.COLOR.MaxLength = 10
        Me.COLOR.Name = "COLOR"
        Me.COLOR.Size = New System.Drawing.Size(115, 20)
        CellStyle18.BackColor = System.Drawing.SystemColors.Window
        Border38.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border38.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border38.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border38.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle18.Border = Border38
        CellStyle18.DisabledForeColor = System.Drawing.Color.Black
        CellStyle18.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle18.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle18.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle18.SelectionForeColor = System.Drawing.Color.Black
        CellStyle18.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleLeft
        CellStyle18.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        Me.COLOR.Style = CellStyle18
        Me.COLOR.TabIndex = 5
        '
        'SIZE
        '
        Me.SIZE.HighlightText = True
        Me.SIZE.Location = New System.Drawing.Point(398, 0)
        Me.SIZE.MaxLength = 10
        Me.SIZE.Name = "SIZE"
        Me.SIZE.Size = New System.Drawing.Size(115, 20)
        CellStyle19.BackColor = System.Drawing.SystemColors.Window
        Border39.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border39.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border39.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border39.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle19.Border = Border39
        CellStyle19.DisabledForeColor = System.Drawing.Color.Black
        CellStyle19.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle19.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle19.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle19.SelectionForeColor = System.Drawing.Color.Black
        CellStyle19.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleLeft
        CellStyle19.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        Me.SIZE.Style = CellStyle19
        Me.SIZE.TabIndex = 6
        '
        'BUDUMIP
        '
        Me.BUDUMIP.DecimalPlaces = 2
        Me.BUDUMIP.HighlightText = True
        Me.BUDUMIP.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BUDUMIP.InterceptArrowKeys = False
        Me.BUDUMIP.Location = New System.Drawing.Point(513, 0)
        Me.BUDUMIP.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.BUDUMIP.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BUDUMIP.Name = "BUDUMIP"
        Me.BUDUMIP.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.BUDUMIP.ShowSpinButtonInEditState = False
        Me.BUDUMIP.Size = New System.Drawing.Size(77, 20)
        CellStyle20.BackColor = System.Drawing.SystemColors.Window
        Border40.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border40.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border40.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border40.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle20.Border = Border40
        CellStyle20.DisabledForeColor = System.Drawing.Color.Black
        CellStyle20.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle20.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle20.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle20.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle20.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        Me.BUDUMIP.Style = CellStyle20
        Me.BUDUMIP.TabIndex = 0
        Me.BUDUMIP.TabStop = False
        Me.BUDUMIP.Value = 0R
        '
        'BUDUMIKIN
        '
        Me.BUDUMIKIN.HighlightText = True
        Me.BUDUMIKIN.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BUDUMIKIN.InterceptArrowKeys = False
        Me.BUDUMIKIN.Location = New System.Drawing.Point(513, 20)
        Me.BUDUMIKIN.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.BUDUMIKIN.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BUDUMIKIN.Name = "BUDUMIKIN"
        Me.BUDUMIKIN.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.NotShown
        Me.BUDUMIKIN.ShowSpinButtonInEditState = False
        Me.BUDUMIKIN.Size = New System.Drawing.Size(77, 20)
        CellStyle21.BackColor = System.Drawing.SystemColors.Window
        Border41.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border41.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border41.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border41.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle21.Border = Border41
        CellStyle21.DisabledForeColor = System.Drawing.Color.Black
        CellStyle21.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle21.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle21.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Close
        CellStyle21.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle21.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Embossed
        Me.BUDUMIKIN.Style = CellStyle21
        Me.BUDUMIKIN.TabIndex = 0
        Me.BUDUMIKIN.TabStop = False
        Me.BUDUMIKIN.ThousandsSeparator = True
        Me.BUDUMIKIN.Value = 0R
        '
        'Template_F0322MH
        '
        Me.ColumnHeaders.AddRange(New GrapeCity.Win.MultiRow.ColumnHeaderSection() {Me.ColumnHeaderSection1})
        Me.Height = 84
        Me.Width = 991

    End Sub

    Friend WithEvents JAN As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents HINBAN As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents KOSU As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents DKIN As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents UKIN As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents UKINS As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents chkDelete As GrapeCity.Win.MultiRow.CheckBoxCell
    Friend WithEvents CM As GrapeCity.Win.MultiRow.ButtonCell
    Friend WithEvents MAKER As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents BUMON As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents JAN_NM As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents TEIKA As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents KAKERITU As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents DKEI As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents UKEI As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents KISETU As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents TAG As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents MAISU As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents RowHeaderCell1 As GrapeCity.Win.MultiRow.RowHeaderCell
    Friend WithEvents ColumnHeaderSection1 As GrapeCity.Win.MultiRow.ColumnHeaderSection
    Friend WithEvents ColumnHeaderCell1 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell2 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell3 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell4 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell5 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell6 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell7 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell8 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell9 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell10 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell11 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell12 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell13 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell14 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell15 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell16 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell17 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell18 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell19 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell20 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell21 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents COLOR As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents SIZE As GrapeCity.Win.MultiRow.TextBoxCell
    Friend WithEvents BUDUMIP As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents BUDUMIKIN As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents ColumnHeaderCell22 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell23 As GrapeCity.Win.MultiRow.ColumnHeaderCell

End Class
