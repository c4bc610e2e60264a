Imports Infragistics.Win.UltraWinGrid

Namespace Grid

    <Collection("UltraLicense")>
    Public Class UltraDropDownTests

        <Fact>
        Public Sub BindingATableGivesTheBandItsColumnsAndASumSummary()
            Infragistics.Shared.UltraLicenseProvider.GrantedForTests = True
            Try
                Dim table As New System.Data.DataTable()
                table.Columns.Add("Name", GetType(String))
                table.Columns.Add("Amount", GetType(Decimal))
                table.Rows.Add("a", 1.5D)
                table.Rows.Add("b", 2D)
                table.Rows.Add("c", DBNull.Value)

                Using dropDown As New UltraDropDown()
                    dropDown.BindingContext = New BindingContext()
                    dropDown.DataSource = table

                    Dim band As UltraGridBand = dropDown.DisplayLayout.Bands(0)
                    Assert.Equal(2, band.Columns.Count)
                    Assert.Equal(GetType(Decimal), band.Columns("Amount").DataType)

                    Dim sum As SummarySettings = band.Summaries.Add(SummaryType.Sum, band.Columns("Amount"))
                    Assert.Equal(3, dropDown.Rows.Count)
                    Assert.Equal(3.5D, dropDown.Rows.SummaryValues(0).Value)

                    table.Rows.Add("d", 4D)
                    Assert.Equal(7.5D, dropDown.Rows.SummaryValues(0).Value)
                End Using
            Finally
                Infragistics.Shared.UltraLicenseProvider.GrantedForTests = False
            End Try
        End Sub

        <Fact>
        Public Sub AnAssignedOverrideReportsItsChangesToTheDropDown()
            Infragistics.Shared.UltraLicenseProvider.GrantedForTests = True
            Try
                Using dropDown As New UltraDropDown()
                    Dim newOverride As New UltraGridOverride()
                    dropDown.DisplayLayout.Override = newOverride
                    Dim changes As Integer = 0
                    AddHandler dropDown.PropertyChanged, Sub(sender, e) changes += 1

                    newOverride.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
                    Assert.Equal(1, changes)
                End Using
            Finally
                Infragistics.Shared.UltraLicenseProvider.GrantedForTests = False
            End Try
        End Sub

        <Fact>
        Public Sub RemovingTwoSummariesDropsBothValues()
            Infragistics.Shared.UltraLicenseProvider.GrantedForTests = True
            Try
                Dim table As New System.Data.DataTable()
                table.Columns.Add("Amount", GetType(Decimal))
                table.Rows.Add(1.5D)
                table.Rows.Add(2D)

                Using dropDown As New UltraDropDown()
                    dropDown.BindingContext = New BindingContext()
                    dropDown.DataSource = table

                    Dim band As UltraGridBand = dropDown.DisplayLayout.Bands(0)
                    Dim sum As SummarySettings = band.Summaries.Add(SummaryType.Sum, band.Columns("Amount"))
                    Dim count As SummarySettings = band.Summaries.Add(SummaryType.Count, band.Columns("Amount"))
                    band.Summaries.Add(SummaryType.Maximum, band.Columns("Amount"))
                    Assert.Equal(3, dropDown.Rows.SummaryValues.Count)

                    band.Summaries.Remove(sum)
                    band.Summaries.Remove(count)
                    Assert.Equal(1, dropDown.Rows.SummaryValues.Count)
                    Assert.Equal(2D, dropDown.Rows.SummaryValues(0).Value)
                End Using
            Finally
                Infragistics.Shared.UltraLicenseProvider.GrantedForTests = False
            End Try
        End Sub

    End Class

End Namespace
