namespace devDept.Eyeshot.Design
{
    #region RectangleEdgeFilter
    /// <summary>Restricts a resize to specific rectangle corners.</summary>
    public enum RectangleEdgeFilter
    {
        /// <summary>No corner is allowed to resize.</summary>
        None = 0,
        /// <summary>The top left corner is allowed to resize.</summary>
        TopLeft = 1,
        /// <summary>The top right corner is allowed to resize.</summary>
        TopRight = 2,
        /// <summary>The bottom left corner is allowed to resize.</summary>
        BottomLeft = 4,
        /// <summary>The bottom right corner is allowed to resize.</summary>
        BottomRight = 8,
        /// <summary>All corners are allowed to resize.</summary>
        All = 15,
    }
    #endregion
}
