Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Enumerations

Namespace Miscellaneous
    Public Class MiscellaneousActivity
        Inherits Activity


#Region "Overriden Methods"

        Public Overloads Function GetInitialProperties(ByVal propGrid As PropertyGrid) As PropertyEnumerator
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim categoryEnumerator As PropertyEnumerator = Nothing
            Dim propEnumerator As PropertyEnumerator = Nothing

            categoryEnumerator = propGrid.AppendRootCategory(1000, "Activity")
            categoryEnumerator.Property.Tag = PropertyTagEnumeration.Category

            propEnumerator = propGrid.AppendProperty(categoryEnumerator, 1, "Instructions Text", Instructions, "MyText", "")
            propEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnumerator.Property.Comment = "Set the text for the instructions. Maximum length is 1000 characters."

            Return categoryEnumerator

        End Function

        Friend Overloads Sub GetFinalProperties(ByVal propGrid As PropertyGrid)
            Appearance.GetProperties(propGrid)
            Instructions.GetProperties(propGrid)

            If HasAnswerBank Then
                AnswerBank.GetProperties(propGrid)
            End If

        End Sub

#End Region

        Public Sub New()
            ActivityType = ActivityTypeEnumeration.Miscellaneous
            Appearance.HasVerticalSpacing = True
            Appearance.HasColumns = True
        End Sub

        ''' <summary>
        ''' Lays out the instructions and items row by row into one display element, then appends it
        ''' to the column and adds its height to the column's height.
        ''' </summary>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
            'get the appearance info
            Dim row, dataElementRowCounter, rowHeight As Integer

            'set the margins FOR THIS ELEMENT
            Dim leftMargin As Integer = Appearance.Padding.Left + Appearance.Border.LineWidth
            Dim rightmargin As Integer = Appearance.Padding.Right + Appearance.Border.LineWidth

            'get the element's total width
            Dim elementWidth As Integer = column.Width - leftMargin - rightmargin - (Appearance.Border.LineWidth * 2)

            Dim columnCount As Integer
            ' Anything in Columns that is not an integer falls back to two columns.
            If Not Integer.TryParse(Appearance.Columns, columnCount) Then
                columnCount = 2
            End If

            Dim columnWidth, spacer As Integer

            ' Example: with an element width of 472 and two columns, each column is 472 \ 2 - 8 =
            ' 228 wide; integer division drops any remainder.
            If columnCount = 2 Then
                'set column gutter
                spacer = 8
                'get the column's width
                columnWidth = elementWidth \ columnCount - spacer

            Else
                columnWidth = elementWidth

            End If

            Dim verticalSpacing As Integer = Appearance.VerticalSpacing

            Dim displayElement As DisplayElement = Nothing

            Dim stack As DisplayStack = Nothing
            Dim currentItemColumn As Integer
            Try
                'create the display element
                displayElement = New DisplayElement

                'set the element's index which refers to the index of the activity in the document)
                displayElement.DataElementIndex = Index

                'set the element's section index - if activity will print at bottom of a page, sectionindex = 2
                displayElement.DataSectionIndex = column.SectionIndex

                'set the element's width
                displayElement.Width = column.Width

                'set the element's appearance
                displayElement.BackgroundColor = Appearance.MyBackgroundColor
                displayElement.Padding = Appearance.Padding
                displayElement.Border = Appearance.Border

                'create the first new row
                stack = New DisplayStack(elementWidth, leftMargin)


                'add the instructions
                Instructions.AddToDisplayRow(stack, Index, Numbering.MyFont, Numbering.MyColor)
                'save the stack's height as the row's height - this height doesn't change for this element - the instructions
                rowHeight = stack.Height



                'get the maximum height so all items in the row can have the same height
                '(min height of 1 would be redone at each row if there are multiple rows)
                rowHeight += AcquireRowHeight(0, columnCount - 1)

                ' The instructions share the first stack with the first row, so that row's item
                ' height includes the instructions height. The stack is added to the element when
                ' an item closes it, or after the loop when there are no items.
                For Each activityItem As ActivityItem In Items

                    'if the row is full, get the height for the next row
                    If currentItemColumn = columnCount Then
                        ' Later rows use only the height returned for their own index range,
                        ' without the instructions height.
                        rowHeight = AcquireRowHeight(dataElementRowCounter, dataElementRowCounter + columnCount - 1)
                        currentItemColumn = 0
                    End If

                    ' Each row starts a fresh stack at the left margin, so only the second column
                    ' needs shifting: 228 + 16 = 244 to the right in the example above.
                    If currentItemColumn = 1 Then
                        'set the stack left for each column
                        stack.CurrentLeft += (columnWidth + (spacer * 2))
                    End If

                    'set its data element index (the index of the activity on the page)
                    activityItem.ElementIndex = Index
                    'set its section index (the index to the section of the page for items like the answer key at the bottom of the document)
                    activityItem.SectionIndex = column.SectionIndex
                    'set its width
                    activityItem.Width = columnWidth
                    'set its height
                    activityItem.Height = rowHeight
                    'and set top and left
                    activityItem.SetLocationLeft(stack.CurrentLeft, columnWidth)
                    activityItem.SetLocationTop(stack.CurrentTop)

                    'add the item to the items to be printed
                    stack.MyItems.Add(activityItem.Clone)

                    ' row resets when a stack closes and currentItemColumn when the next row
                    ' begins; the stack closes after a full row or after the last item, so a short
                    ' final row is still added.
                    dataElementRowCounter += 1
                    row += 1
                    currentItemColumn += 1

                    'if this item fill the stack...
                    If row > columnCount - 1 Or dataElementRowCounter > Items.Count - 1 Then
                        'set the row's height - which is the window for this row - not the physical height of the item
                        stack.Height = rowHeight + verticalSpacing

                        ' Stack heights already include vertical spacing; padding and border are
                        ' added once after the loop.
                        displayElement.Height += stack.Height

                        'add the row to the stack list
                        displayElement.DisplayStacks.Add(stack)

                        'start another stack for another row
                        stack = New DisplayStack(elementWidth, leftMargin)

                        'reset the number of items added to the row
                        row = 0

                    End If

                Next

                If Items.Count = 0 Then
                    stack.Height += verticalSpacing
                    displayElement.Height += stack.Height
                    displayElement.DisplayStacks.Add(stack)
                End If

                If HasAnswerBank Then
                    AnswerBank.AddToDisplayElement(displayElement)
                End If

                ' Example: top and bottom padding of 10 with a border line width of 2 add 10 + 10
                ' + 4 = 24.
                displayElement.Height += (Appearance.Padding.Top + Appearance.Padding.Bottom) + (Appearance.Border.LineWidth * 2)

                column.Height += displayElement.Height
                column.Elements.Add(displayElement)

            Finally

            End Try

        End Sub

        Public Function CloneBase(ByVal clonedObject As MiscellaneousActivity) As Object

            ' DirectCast throws InvalidCastException if the base returns any other type.
            clonedObject = DirectCast(MyBase.CloneBase(clonedObject), MiscellaneousActivity)

            Return clonedObject

        End Function

    End Class
End Namespace
