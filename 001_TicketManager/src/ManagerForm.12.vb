Partial Public Class ManagerForm
    Inherits System.Windows.Forms.Form

    Private Enum FlagState
        ''' <summary>
        ''' Zero is Inactive, so an unassigned FlagState reads as Inactive.
        ''' </summary>
        Inactive = 0
        Active = 1
    End Enum

End Class
