Option Strict Off
Option Explicit On
''' <summary>
''' TargetConnections is created empty in the constructor; Finalize only drops that reference.
''' </summary>
Friend Class cConnection

   ' Connection type doc
   Public DataType As Short

   ' start point
   Public Program_Renamed As Short
   Public Block As Short
   Public Module_Renamed As Short
   Public SigNr As Short
   Public ExpNr As Short

   ' start point if sig constant
   Public TagName As String
   Public GenNr As Integer

   Public TargetConnections As Collection

   Private Sub Class_Initialize_Renamed()
      TargetConnections = New Collection
   End Sub
   Public Sub New()
      MyBase.New()
      Class_Initialize_Renamed()
   End Sub

   Private Sub Class_Terminate_Renamed()
      'UPGRADE_NOTE: Object TargetConnections may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
      TargetConnections = Nothing
   End Sub
   Protected Overrides Sub Finalize()
      Class_Terminate_Renamed()
      MyBase.Finalize()
   End Sub
   End Class
