Imports System.Drawing
Imports System.Windows.Forms
Imports GALVANO
Imports Xunit

''' <summary>Product recipes behind the dongle check: PLC.Product1 on a host form (ProductRig).</summary>
<Collection("Data")>
Public Class ProductTests
    ''' <summary>
    ''' xUnit builds a new instance for every test, but ProductRig.Start only builds the host form
    ''' and Product1 while Host is Nothing. All tests therefore share one Product1, its grids and
    ''' the same database.
    ''' </summary>
    Sub New()
        ProductRig.Start()
    End Sub

    ''' <summary>
    ''' Every test works on this one shared Product1, so a test that changes ID_EN or Manual(0) must
    ''' restore it.
    ''' </summary>
    Private Shared ReadOnly Property P As Product
        Get
            Return PLC.Product1
        End Get
    End Property

    <Fact>
    Sub A_product_is_created_changed_saved_switched_renamed_found_and_deleted()
        ' The whole scenario runs on the UI thread that owns the host form, because it reads and
        ' writes Product1's grids and text boxes directly.
        ProductRig.OnUi(
            Sub()
                ' A random eight-character tag keeps names and IDs unique in a database that
                ' persists between runs. IDs use only six of its characters, so "a" plus six is
                ' seven characters, within the ID_Length of 8 that ProductRig.Start sets.
                Dim T = ProductRig.Tag()
                ' ProductRig.Regs stores width 100 mm as 100000 in the first DT register.
                Dim A = ProductRig.NewProduct("A" & T, "a" & T.Substring(0, 6), 100)
                ' Loading A makes it current and writes its snapshot back into the registers, so
                ' the width reads 100000 / 1000 = 100.0.
                Assert.True(P.Prescription_load(A.Id))
                Assert.Equal(A.Id, PLC.CurrentID)
                Assert.Equal(100.0, Panle.Width)
                ' A's program lines; a new product gets a copy of the current product's lines.
                Dis_db.AddRange(New List(Of Dis_row) From {New Dis_row With {.ProductName = CStr(A.Id), .Num = 0, .Command = "起始点 " & T}})
                ' B is created while A is current and A has one program line, so B's only line
                ' must be a copy of that command.
                Dim B = ProductRig.NewProduct("B" & T, "b" & T.Substring(0, 6), 200)
                Assert.Equal({"起始点 " & T}, Dis_db.Find(CStr(B.Id)).Select(Function(r) r.Command))
                ' RowOf gives -1 when the name is not listed, so this check means B is listed
                ' below row 0.
                Assert.True(ProductRig.RowOf(B.ProductName) > 0)

                ' Change a register and save: the row holds it.
                Panle.Width = 123.456
                ' Saving writes the current registers into A's row: 123.456 mm × 1000 = 123456,
                ' read back as the Int32 in DT bytes 0-3.
                P.Save(False)
                Assert.Equal(123456, BitConverter.ToInt32(PLC.Product_db.Find(A.Id).Single().DT, 0))

                ' Switch: the registers take B's values; A's unsaved change is saved on the way out.
                Panle.Width = 150
                ' Width 150 was never saved. Loading B must first store 150000 in A's row and then
                ' apply B's 200.
                Assert.True(P.Prescription_load(B.Id))
                Assert.Equal(B.Id, PLC.CurrentID)
                Assert.Equal(200.0, Panle.Width)
                Assert.Equal(150000, BitConverter.ToInt32(PLC.Product_db.Find(A.Id).Single().DT, 0))
                ' Reloading A shows that the value stored on the way out comes back as 150.0.
                Assert.True(P.Prescription_load(A.Id))
                Assert.Equal(150.0, Panle.Width)

                ' Rename B by double-clicking its name.
                ProductRig.Grid("PrescriptionDataGridView").Rows(ProductRig.RowOf(B.ProductName)).Selected = True
                ' MyTextBox_1 is the box whose double-click opens the name/ID dialog for the
                ' selected row. Mask fills that dialog with the new name and ID.
                Dim NameBox = DataRig.Find(Of MyTextBox_)(P, "MyTextBox_1")
                Dim Left = ProductRig.WithDialogs(Sub() ProductRig.Raise(NameBox, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)),
                                                  ProductRig.Mask("C" & T, "c" & T.Substring(0, 6)))
                ' An empty list means the mask was the only dialog shown, so no message appeared.
                Assert.Empty(Left)
                Dim C = PLC.Product_db.Find(B.Id).Single()
                Assert.Equal("C" & T, C.ProductName)
                Assert.Equal("c" & T.Substring(0, 6), C.ProductID)
                Assert.True(ProductRig.RowOf("C" & T) > 0)
                ' The old name is gone, so the rename changed the existing row instead of adding a
                ' new one.
                Assert.Equal(-1, ProductRig.RowOf(B.ProductName))

                ' Found by search, by name or by ID.
                DataRig.Find(Of MyTextBox_)(P, "MyTextBox_5").Text = "C" & T
                ' Text in MyTextBox_5 filters PrescriptionDataGridView1. The name here, and the
                ' lowercase ID on the next try, each list only C.
                Assert.Equal({"C" & T}, DataRig.Texts(ProductRig.Grid("PrescriptionDataGridView1")))
                DataRig.Find(Of MyTextBox_)(P, "MyTextBox_5").Text = "c" & T.Substring(0, 6)
                Assert.Equal({"C" & T}, DataRig.Texts(ProductRig.Grid("PrescriptionDataGridView1")))

                ' Delete: the row, its program lines and its log records go; A keeps its own.
                Assert.NotEmpty(PLC.ProductLog_db.Find(CStr(B.Id)))
                ' Del takes a grid row index, not an Id. The log records that B's creation and
                ' rename left must go with the row.
                P.Del(ProductRig.RowOf("C" & T))
                Assert.Empty(PLC.Product_db.Find(B.Id))
                Assert.Empty(Dis_db.Find(CStr(B.Id)))
                Assert.Empty(PLC.ProductLog_db.Find(CStr(B.Id)))
                Assert.Equal(-1, ProductRig.RowOf("C" & T))
                ' The search box still holds C's ID, so once C is deleted the result grid is
                ' empty.
                Assert.Empty(DataRig.Texts(ProductRig.Grid("PrescriptionDataGridView1")))
                ' A still has its one line, so deleting B removed only the lines keyed by B's Id.
                Assert.Single(Dis_db.Find(CStr(A.Id)))
            End Sub)
    End Sub

    <Fact>
    Sub An_ID_must_be_1_to_ID_Length_characters_without_excluded_ones_unless_IDs_are_off()
        ProductRig.OnUi(
            Sub()
                ' IDChecked is shared. "A1" passes because it has 1 to ID_Length characters and no
                ' excluded character.
                Assert.True(Product.IDChecked("A1"))
                Assert.False(Product.IDChecked(""))
                ' ID_Length + 1 = 9 characters is one too many.
                Assert.False(Product.IDChecked(New String("x"c, P.ID_Length + 1)))
                Assert.False(Product.IDChecked("A>"))
                ' With IDs turned off, every ID passes, even an empty one. The Finally turns them
                ' back on for the other tests.
                P.ID_EN = False
                Try
                    Assert.True(Product.IDChecked(""))
                    Assert.True(Product.IDChecked("A>"))
                Finally
                    P.ID_EN = True
                End Try
            End Sub)
    End Sub

    <Fact>
    Sub A_new_product_needs_a_free_name_a_free_ID_and_a_valid_ID()
        ProductRig.OnUi(
            Sub()
                Dim T = ProductRig.Tag()
                Dim A = ProductRig.NewProduct("N" & T, "n" & T.Substring(0, 6), 10)
                ' The row count is taken before the refused attempts. Each of the five calls below
                ' must leave it unchanged.
                Dim Count = PLC.Product_db.Find_ID_OrderBy().Count
                P.NewProduct("N" & T, "m" & T.Substring(0, 6), ProductRig.Regs(1, 1), New Byte(19) {}, Now)   ' name taken
                P.NewProduct("M" & T, "n" & T.Substring(0, 6), ProductRig.Regs(1, 1), New Byte(19) {}, Now)   ' ID taken
                P.NewProduct("M" & T, "m>" & T.Substring(0, 5), ProductRig.Regs(1, 1), New Byte(19) {}, Now)  ' excluded character
                ' The reserved name is refused even though its ID is free.
                P.NewProduct(Product.My_DefaultChanged_Str, "k" & T.Substring(0, 6), ProductRig.Regs(1, 1), New Byte(19) {}, Now)  ' reserved name
                ' An empty name is refused even though its ID is free.
                P.NewProduct("", "k" & T.Substring(0, 6), ProductRig.Regs(1, 1), New Byte(19) {}, Now)
                Assert.Equal(Count, PLC.Product_db.Find_ID_OrderBy().Count)
                ' With IDs off, a taken ID is no obstacle.
                P.ID_EN = False
                Try
                    ' This reuses A's ID, which is accepted only because ID_EN is off. The later
                    ' Single check shows exactly one M row was made.
                    P.NewProduct("M" & T, "n" & T.Substring(0, 6), ProductRig.Regs(1, 1), New Byte(19) {}, Now)
                Finally
                    P.ID_EN = True
                End Try
                Assert.Single(PLC.Product_db.Find("M" & T))
            End Sub)
    End Sub

    ''' <summary>
    ''' PressOK clicks the first direct child button whose DialogResult is OK or whose text is "OK".
    ''' It returns False when there is none, so WithDialogs closes that form and reports its texts.
    ''' </summary>
    Private Shared Function PressOK(F As Form) As Boolean
        Dim B = F.Controls.OfType(Of Button).FirstOrDefault(Function(x) x.DialogResult = DialogResult.OK OrElse x.Text = "OK")
        If B IsNot Nothing Then B.PerformClick()
        Return B IsNot Nothing
    End Function

    <Fact>
    Sub The_loaded_product_and_the_first_row_are_not_deleted()
        ProductRig.OnUi(
            Sub()
                Dim T = ProductRig.Tag()
                Dim A = ProductRig.NewProduct("L" & T, "l" & T.Substring(0, 6), 10)
                Assert.True(P.Prescription_load(A.Id))
                ' A is now the loaded product, so Del must leave its row in place.
                P.Del(ProductRig.RowOf(A.ProductName))
                Assert.Single(PLC.Product_db.Find(A.Id))
                ' Nor does the Delete key on its row, 删除 enabled as for an engineer in 手动, every message answered OK.
                Dim Grid = ProductRig.Grid("PrescriptionDataGridView")
                Grid.Rows(ProductRig.RowOf(A.ProductName)).Selected = True
                ' An engineer user with Manual(0) set enables 删除. IterateThroughControls applies
                ' that state, which the next assertion checks. Only Manual(0) is reset afterwards;
                ' PLC.User stays engineer.
                PLC.User = _User.工程师 : PLC.Manual(0) = True
                Try
                    PLC.IterateThroughControls(P)
                    Assert.True(DataRig.Find(Of Button)(P, "删除").Enabled)
                    ' Pressing Delete on A's row must not remove it. Every dialog it opens is
                    ' answered by PressOK, so an empty result means each one had an OK button.
                    Assert.Empty(ProductRig.WithDialogs(Sub() ProductRig.Raise(Grid, "OnKeyDown", New KeyEventArgs(Keys.Delete)), AddressOf PressOK))
                Finally
                    PLC.Manual(0) = False
                End Try
                Assert.Single(PLC.Product_db.Find(A.Id))
                ' The first grid row's name is read before Del(0) so the check afterwards can look
                ' it up by name.
                Dim First = ProductRig.Grid("PrescriptionDataGridView").Rows(0).Cells(0).Value.ToString
                P.Del(0)
                Assert.Single(PLC.Product_db.Find(First))
            End Sub)
    End Sub

    <Fact>
    Sub A_snapshot_holds_DTSaveNum_registers_from_DT60000_and_reads_back_as_words()
        ProductRig.OnUi(
            Sub()
                Dim T = ProductRig.Tag()
                Dim A = ProductRig.NewProduct("S" & T, "s" & T.Substring(0, 6), 10)
                Assert.True(P.Prescription_load(A.Id))
                ' 60000 + DTSaveNum - 1 is the last register inside the snapshot. The next line
                ' writes the first register past it, which GetDT must not return.
                PLC.DT(60000 + Product.DTSaveNum - 1).S = -7
                PLC.DT(60000 + Product.DTSaveNum).S = 99   ' beyond the snapshot
                PLC.WHR(Product.HRSaveNum - 1).U = 4321
                P.Save(False)
                Dim DT = P.GetDT(A.Id)
                ' GetDT gives exactly DTSaveNum words, read back as signed, so the last one is -7.
                Assert.Equal(Product.DTSaveNum, DT.Count)
                Assert.Equal(-7S, DT(Product.DTSaveNum - 1).S)
                Assert.Equal(4321US, P.GetHR(A.Id)(Product.HRSaveNum - 1).U)
                ' An Id with no row gives an empty list.
                Assert.Empty(P.GetDT(-1))
                ' A negative count is ignored.
                Product.DTSaveNum = -1
                ' Setting -1 is ignored, and DTSaveNum keeps the 500 it held before.
                Assert.Equal(500, Product.DTSaveNum)
            End Sub)
    End Sub

    <Fact>
    Sub A_rename_to_a_taken_name_is_refused()
        ProductRig.OnUi(
            Sub()
                Dim T = ProductRig.Tag()
                Dim A = ProductRig.NewProduct("R" & T, "r" & T.Substring(0, 6), 10)
                Dim B = ProductRig.NewProduct("Q" & T, "q" & T.Substring(0, 6), 10)
                ProductRig.Grid("PrescriptionDataGridView").Rows(ProductRig.RowOf(B.ProductName)).Selected = True
                Dim NameBox = DataRig.Find(Of MyTextBox_)(P, "MyTextBox_1")
                ' Mask answers with A's name and B's own ID. The error box that follows is not a
                ' mask, so WithDialogs closes it and returns its texts for the check on the next
                ' line.
                Dim Shown = ProductRig.WithDialogs(Sub() ProductRig.Raise(NameBox, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)),
                                                   ProductRig.Mask(A.ProductName, B.ProductID))
                Assert.Contains(Shown, Function(s) s.Contains("车型名已存在"))
                Assert.Equal(B.ProductName, PLC.Product_db.Find(B.Id).Single().ProductName)
            End Sub)
    End Sub

    <Fact>
    Sub An_empty_search_box_lists_nothing()
        ProductRig.OnUi(
            Sub()
                Dim T = ProductRig.Tag()
                ProductRig.NewProduct("E" & T, "e" & T.Substring(0, 6), 10)
                Dim Box = DataRig.Find(Of MyTextBox_)(P, "MyTextBox_5")
                ' The full tag appears only in E's name, because the ID holds just six of its
                ' characters, so exactly one row is listed.
                Box.Text = T
                Assert.Single(DataRig.Texts(ProductRig.Grid("PrescriptionDataGridView1")))
                ' Clearing the box lists no rows rather than all of them.
                Box.Text = ""
                Assert.Empty(DataRig.Texts(ProductRig.Grid("PrescriptionDataGridView1")))
            End Sub)
    End Sub
End Class
