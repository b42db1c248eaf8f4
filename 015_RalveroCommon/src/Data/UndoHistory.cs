/*
 * Keeps a current item with undo and redo stacks capped at MaxCount entries each. Add pushes the
 * current item onto the undo stack and empties redo; Undo and Redo move the current item to the
 * opposite stack and pop the other, returning the current item unchanged when their stack is
 * empty. Clear empties both stacks but keeps CurrentItem.
 */
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.Common.Data
{
    public class UndoHistory<T>
    {
        public T CurrentItem { get; private set; }
        private Stack<T> UndoStack { get; }
            = new Stack<T>();
        private Stack<T> RedoStack { get; }
            = new Stack<T>();
        public int MaxCount { get; set; } = 20;

        public UndoHistory(T currentItem)
        {
            CurrentItem = currentItem;
        }

        public bool CanUndo
            => UndoStack.Any();

        public bool CanRedo
            => RedoStack.Any();

        public void Add(T item)
        {
            RedoStack.Clear();
            Push(UndoStack, CurrentItem);
            CurrentItem = item;
        }

        public T Undo()
        {
            if (UndoStack.Any())
            {
                Push(RedoStack, CurrentItem);
                CurrentItem = UndoStack.Pop();
            }
            return CurrentItem;
        }

        public T Redo()
        {
            if (RedoStack.Any())
            {
                Push(UndoStack, CurrentItem);
                CurrentItem = RedoStack.Pop();
            }
            return CurrentItem;
        }

        public void Clear()
        {
            UndoStack.Clear();
            RedoStack.Clear();
        }

        private void Push(Stack<T> stack, T item)
        {
            stack.Push(item);

            if (stack.Count > MaxCount)
            {
                // ToList lists the top first, so SkipLast(1) drops the oldest entry and the
                // reversed pushes restore order: with MaxCount 2, pushing a, b, c leaves c over b.
                var newStack = stack.ToList().SkipLast(1).ToList();

                stack.Clear();
                foreach (var item2 in newStack.AsEnumerable().Reverse())
                {
                    stack.Push(item2);
                }
            }
        }
    }
}
