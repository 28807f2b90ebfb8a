/*
 * Presents a list of IPage objects as a list of their Id strings. The list given to the
 * constructor is stored, not copied, so every change made here also changes the caller's list.
 * Adding, inserting or setting a string stores a new Page built from it.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Reporting.Integration.Internal.Collection
{
    public class PageList : IList<String>
    {
        readonly IList<IPage> _pageObjects = new List<IPage>();

        public PageList(IList<IPage> pages)
        {
            _pageObjects = pages;
        }

        public IEnumerator<string> GetEnumerator()
        {
            return _pageObjects.Select(page => page.Id).GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        public void Add(string item)
        {
            _pageObjects.Add(new Page(item));
        }

        public void Clear()
        {
            _pageObjects.Clear();
        }

        public bool Contains(string item)
        {
            return _pageObjects.Any(page => page.Id == item);
        }

        public void CopyTo(string[] array, int arrayIndex)
        {
            // The Ids are first copied into a temporary list, whose CopyTo checks the array
            // bounds.
            _pageObjects.Select(page => page.Id).ToList().CopyTo(array, arrayIndex);
        }

        public bool Remove(string item)
        {
            // Matching is by Id using ==. SingleOrDefault throws InvalidOperationException when
            // more than one page has the same Id, and IndexOf behaves the same way.
            return _pageObjects.Remove(_pageObjects.SingleOrDefault(page => page.Id == item));
        }

        public int Count
        {
            get { return _pageObjects.Count; }
        }

        public bool IsReadOnly
        {
            get { return false; }
        }

        public int IndexOf(string item)
        {
            return _pageObjects.IndexOf(_pageObjects.SingleOrDefault(page => page.Id == item));
        }

        public void Insert(int index, string item)
        {
            _pageObjects.Insert(index, new Page(item));
        }

        public void RemoveAt(int index)
        {
            _pageObjects.RemoveAt(index);
        }

        public string this[int index]
        {
            get { return _pageObjects[index].Id; }
            set { _pageObjects[index] = new Page(value); }
        }
    }
}
