Imports System.Windows
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Math
Imports RDotNet
Imports Microsoft.Win32
Imports System.Data.SQLite
Imports System.Windows.Forms.DataVisualization.Charting

Namespace Lemna
Partial Public Class PredForm
    Inherits System.Windows.Forms.Form

End Class
End Namespace
