' The new-incident dialog of the dashboard: the incidents dialog for a new record.
Public Class Newincidents
    Inherits incidents
End Class
