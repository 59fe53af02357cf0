Imports Xunit.Abstractions
Imports Xunit.Sdk

<Assembly: TestCollectionOrderer("ByName", "Tests")>
<Assembly: TestCaseOrderer("ByName", "Tests")>

''' <summary>
''' The program keeps its state in shared forms and module fields, as one user session does; the
''' tests run in one fixed order (by class, then by name) so that each run meets the same state.
''' </summary>
Public Class ByName
    Implements ITestCollectionOrderer, ITestCaseOrderer

    Public Function OrderTestCollections(collections As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return collections.OrderBy(Function(c) c.DisplayName, StringComparer.Ordinal)
    End Function

    Public Function OrderTestCases(Of TTestCase As ITestCase)(testCases As IEnumerable(Of TTestCase)) As IEnumerable(Of TTestCase) Implements ITestCaseOrderer.OrderTestCases
        Return testCases.OrderBy(Function(c) c.DisplayName, StringComparer.Ordinal)
    End Function
End Class
