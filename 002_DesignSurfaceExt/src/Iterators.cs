/// <summary>
/// Declares cursor-style iteration through MoveNext, Current and Reset, plus a typed, refreshable
/// iterator returned by typed iterables.
/// </summary>
internal interface IRefreshable
{
    void Refresh();
}

internal interface IIterable
{
    IIterator GetIterator();
}

internal interface IIterator
{
    bool MoveNext();

    object Current();

    void Reset();
}

internal interface ITypedIterator<T> : IRefreshable, IIterator
{
    new T Current();
}

internal interface ITypedIterable<T> : IIterable
{
    ITypedIterator<T> GetEnumerator();
}
