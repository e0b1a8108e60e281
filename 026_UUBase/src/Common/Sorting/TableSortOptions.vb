Namespace Common.Sorting

    ''' <summary>
    ''' The sort and filter options of the report tables and views. Where the files name one option
    ''' in several ways, the other names stand for the same value.
    ''' </summary>
    Public NotInheritable Class TableSortOptions

        Public Enum SortByOptions
            Ascending
            Descending
        End Enum

        Public Enum HoleSortOrderOptions
            Hole
            Length
            Diameter
            HoleName = Hole
        End Enum

        Public Enum RingSortOrderOptions
            Ring
            HoleCount
            Name = Ring
            Number = Ring
            RingNameNaturalSort = Ring
        End Enum

        ''' <summary>
        ''' Which holes a table keeps by their rotation angle: down holes (angle 0), up holes
        ''' (angle pi), both, or all holes.
        ''' </summary>
        Public Enum AngleFilter
            AllHoles
            DownHoles
            UpHoles
            UpAndDownHoles
            None = AllHoles
            HorizontalOnly = DownHoles
            Collared = DownHoles
            VerticalOnly = UpHoles
            Toes_Up = UpHoles
            All = UpAndDownHoles
            Toes_Down = UpAndDownHoles
        End Enum

        ''' <summary>Where a ring's name is drawn beside its marker.</summary>
        Public Enum RingNamePositionFilter
            NotDisplayed
            LeftSide
            RightSide
            Centered
            AlternatingLeftAndRightSides
            BeforeElevation
            NotShown = NotDisplayed
            Hide = NotDisplayed
            Left = LeftSide
            Right = RightSide
            Center = Centered
        End Enum

        ''' <summary>Which delay text is drawn beside a hole.</summary>
        Public Enum RingDelayTypeFilter
            NotDisplayed
            Timing
            DelayNumber
            DelayNumberAndTiming
            NotShown = NotDisplayed
            Hide = NotDisplayed
            TotalDelay = Timing
        End Enum

    End Class

End Namespace
