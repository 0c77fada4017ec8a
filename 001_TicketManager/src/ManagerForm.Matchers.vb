Partial Public Class ManagerForm
    Inherits System.Windows.Forms.Form

    Private Enum FlagState
        ''' <summary>
        ''' Zero is Inactive, so an unassigned FlagState reads as Inactive.
        ''' </summary>
        Inactive = 0
        Active = 1
    End Enum

    ''' <summary>
    ''' The place lists of the access dialogs (HandleGridCellContentClick) and their cursors: a
    ''' cursor's predicate tells whether a stored place byte is the PlaceID of row RowIndex.
    ''' </summary>
    Private Class PlaceGrant
        Public Places As DataTable
        Public Class PlaceGrantCursor
            Public Closure As PlaceGrant
            Public RowIndex As Integer
            Public Function MatchesPlaceA(ByVal placeId As Byte) As Boolean
                Return placeId = Closure.Places.Rows(RowIndex)("PlaceID")
            End Function
        End Class
    End Class

    Private Class CategoryGrant
        Public Places As DataTable
        Public Class CategoryGrantCursor
            Public Closure As CategoryGrant
            Public RowIndex As Integer
            Public Function MatchesPlaceB(ByVal placeId As Byte) As Boolean
                Return placeId = Closure.Places.Rows(RowIndex)("PlaceID")
            End Function
        End Class
    End Class

    Private Class MuseumGrant
        Public Places As DataTable
        Public Class MuseumGrantCursor
            Public Closure As MuseumGrant
            Public RowIndex As Integer
            Public Function MatchesPlaceC(ByVal placeId As Byte) As Boolean
                Return placeId = Closure.Places.Rows(RowIndex)("PlaceID")
            End Function
        End Class
    End Class

    Private Class PlaceAccessGrant
        Public Places As DataTable
        Public Class PlaceAccessGrantCursor
            Public Closure As PlaceAccessGrant
            Public RowIndex As Integer
            Public Function MatchesPlaceId(ByVal placeId As Byte) As Boolean
                Return placeId = Closure.Places.Rows(RowIndex)("PlaceID")
            End Function
        End Class
    End Class

    ''' <summary>
    ''' An image cell with no value (NULL, or the new row) shows no image; Mono's image cell would
    ''' hand the empty value to its ImageConverter and fail to paint the grid.
    ''' </summary>
    Private Sub ShowNullImageCell(ByVal grid As DataGridView, ByVal e As DataGridViewCellFormattingEventArgs) Handles DGVMuseum.CellFormatting, DGVProvince.CellFormatting, CountriesGrid.CellFormatting
        If (e.Value Is Nothing OrElse e.Value Is DBNull.Value) AndAlso TypeOf grid.Columns(e.ColumnIndex) Is DataGridViewImageColumn Then
            e.Value = Nothing
            e.FormattingApplied = True
        End If
    End Sub

End Class
