/*
 * Declares a COM-visible list contract over untyped objects: indexed read, count, add, membership
 * test, sort, index lookup and disposal, each bound to a fixed DispId.
 */
using System;
using System.Runtime.InteropServices;

namespace TWO.Generics {
    [Guid("2A920752-3E24-40F4-B50D-573F618248BD")]
    [ComVisible(true)]
    public interface IComCallListOf {
        [DispId(1)]
        object this[int index] { get; }

        [DispId(2)]
        int Count { get; }

        [DispId(3)]
        void Add(object field);

        [DispId(4)]
        bool Exists(object field);

        [DispId(5)]
        void Sort();

        [DispId(6)]
        int FindIndex(object field);

        [DispId(7)]
        void Dispose();
    }
}
