' Recomputes the order total shown in EntryTextBox2 whenever the customer category or the quantity
' changes. Both handlers pass the shared ReceiptUtilities order lines, the quantity and _booth to
' ApplyDiscounts, and store its result in _totalPrice. The category handler sets or clears
' ReceiptUtilities.CurrentDiscount, and the quantity handler reuses it, so a quantity change keeps
' the last chosen discount.
Imports App

Partial Public Class TicketOfficeForm
    Inherits System.Windows.Forms.Form


    Private Sub RecalculateByCategory(ByVal sender As System.Windows.Forms.ComboBox, ByVal e As System.EventArgs)

        Try
            With sender
                ' A rule is looked up only for a Byte id above zero with non-empty text. A zero
                ' id, empty text or any other non-DBNull value changes neither the discount nor
                ' the total.
                If TypeOf .SelectedValue Is Byte AndAlso (.SelectedValue > 0) AndAlso .Text <> "" Then
                    Dim ruleIndex As Integer = ReceiptUtilities.DiscountRules.ToList.FindIndex(Function(TP As ReceiptUtilities.DiscountRule) TP.Id = .SelectedValue)
                    If ruleIndex > -1 Then
                        ReceiptUtilities.CurrentDiscount = ReceiptUtilities.DiscountRules(ruleIndex)
                    Else
                        ' An id that matches no rule clears the discount rather than keeping the
                        ' previous one.
                        ReceiptUtilities.CurrentDiscount = Nothing
                    End If

                    Me._totalPrice = ReceiptUtilities.ApplyDiscounts(ReceiptUtilities.OrderLines.ToArray, Me.QuantityBox.Value, _booth, ReceiptUtilities.CurrentDiscount, ReceiptUtilities.OrderLines, 0, 0)
                    EntryTextBox2.Text = CStr(Me._totalPrice)
                ' DBNull means no category is chosen. Each line's Discount and FinalPrice are then
                ' reset from its product's MinQuantity and MaxQuantity, and lines whose ID matches
                ' no product are added unchanged.
                ElseIf .SelectedValue Is DBNull.Value Then
                    Dim pricedLines As List(Of ReceiptUtilities.OrderLine) = New List(Of ReceiptUtilities.OrderLine)
                    ReceiptUtilities.CurrentDiscount = Nothing
                    For Each orderLine In ReceiptUtilities.OrderLines
                        Dim productIndex As Integer = ReceiptUtilities.Products.ToList.FindIndex(Function(CC As ReceiptUtilities.Product) CC.ID = orderLine.ID)
                        If productIndex > -1 Then
                            orderLine.Discount = ReceiptUtilities.Products(productIndex).MinQuantity
                            orderLine.FinalPrice = ReceiptUtilities.Products(productIndex).MaxQuantity
                        End If
                        pricedLines.Add(orderLine)
                    Next
                    Me._totalPrice = ReceiptUtilities.ApplyDiscounts(pricedLines.ToArray, Me.QuantityBox.Value, _booth, Nothing, ReceiptUtilities.OrderLines, 0, 0)
                    Me.EntryTextBox2.Text = CStr(Me._totalPrice)
                End If
            End With
        Catch ex As Exception
            ' Source is overwritten so the log names the handler, and the error is logged rather
            ' than rethrown.
            ex.Source = "CBCustomerCategory_SelectedIndexChanged"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    Private Sub RecalculateByQuantity(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuantityBox.ValueChanged
        Try
            Me._totalPrice = ReceiptUtilities.ApplyDiscounts(ReceiptUtilities.OrderLines.ToArray, Me.QuantityBox.Value, _booth, ReceiptUtilities.CurrentDiscount, ReceiptUtilities.OrderLines, 0, 0)
            Me.EntryTextBox2.Text = CStr(Me._totalPrice)
        Catch ex As Exception
            ex.Source = "NUDNumber_ValueChanged"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

End Class
