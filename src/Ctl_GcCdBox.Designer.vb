Imports GrapeCity.Win.Editors

Partial Class Ctl_GcCdBox
    Inherits GrapeCity.Win.Editors.GcTextBox

End Class
