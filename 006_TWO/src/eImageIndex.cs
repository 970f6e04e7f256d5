namespace TWO
{
    /// <summary>
    /// Image indexes of the reconciliation lists' image list: a cleared (reconciled) line and a
    /// line not cleared.
    /// </summary>
    public enum eImageIndex
    {
        UnReconed = 1,
        Reconed = 5
    }
}
