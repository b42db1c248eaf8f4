/*
 * Pairs an item with its zero-based position in a sequence; the struct holds both read-only, the
 * static New infers TItem, and Deconstruct lets callers write var (item, index) = pair.
 */
using System;

namespace Ralvero.Common.Data
{
    /// <summary>ItemƂɁAItemɎAItȂI[_[ČĂяoۂ̖ڂł̌̈vB</summary>
    public struct ItemAndIndex<TItem>
    {
        public TItem Item
        {
            get;
        }

        /// <summary>0n܂B</summary>
        public int Index
        {
            get;
        }

        public ItemAndIndex(TItem item, int index)
        {
            Item  = item;
            Index = index;
        }

        public void Deconstruct(out TItem item, out int index)
        {
            item  = Item;
            index = Index;
        }
    }

    public static class ItemAndIndex
    {
        /// <summary>쐬B</summary>
        /// <param name="index">0n܂B</param>
        public static ItemAndIndex<TItem> New<TItem>(TItem item, int index)
        {
            return new ItemAndIndex<TItem>(item, index);
        }
    }
}
