Imports GrapeCity.Win.MultiRow
Imports H0322MH

''' <summary>Steps through the main window's header and grid as a person does.</summary>
Public Module Grid
    ''' <summary>New mode on supplier strSiire: the slip number Enter starts the slip.</summary>
    Public Sub StartSlip(frm As frmH0322MH, Optional strSiire As String = "100")
        Click(frm.txtSiire)
        Type(strSiire)
        Key(Keys.Enter)
        Click(frm.txtDenp)
        Key(Keys.Enter)
    End Sub

    ''' <summary>Clicks into a cell of the grid.</summary>
    Public Sub GoCell(frm As frmH0322MH, intRow As Integer, strCell As String)
        Post(Sub() frm.mrsMeisai.CurrentCellPosition = New CellPosition(intRow, strCell))
    End Sub

    ''' <summary>Types into the cell being edited and presses Enter.</summary>
    Public Sub Enter(strText As String)
        Type(strText)
        Key(Keys.Enter)
    End Sub

    Public Function Value(frm As frmH0322MH, intRow As Integer, strCell As String) As Object
        Return Run(Function() frm.mrsMeisai(intRow, strCell).Value)
    End Function

    Public Function CurrentCell(frm As frmH0322MH) As String
        Return Run(Function() frm.mrsMeisai.CurrentCell.Name)
    End Function

    ''' <summary>Types one line by hand: maker, department, quantity and cost.</summary>
    Public Sub HandLine(frm As frmH0322MH, intRow As Integer, strBumon As String, strKosu As String, strDkin As String)
        GoCell(frm, intRow, "MAKER") : Enter("10")
        GoCell(frm, intRow, "BUMON") : Enter(strBumon)
        GoCell(frm, intRow, "KOSU") : Enter(strKosu)
        GoCell(frm, intRow, "DKIN") : Enter(strDkin)
    End Sub
End Module
