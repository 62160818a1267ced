// Stand-in for the Microsoft.VisualBasic.Compatibility.VB6 control arrays (ButtonArray, LabelArray, GroupBoxArray, FileListBoxArray).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    /// <summary>Controls of one type kept by index; events of each member are raised by the array with the member as sender.</summary>
    public abstract class BaseControlArray<T> : Component, ISupportInitialize, IEnumerable where T : Control
    {
        private readonly SortedDictionary<short, T> _controls = new SortedDictionary<short, T>();

        protected BaseControlArray() { }

        protected BaseControlArray(IContainer container)
        {
            if (container != null) container.Add(this);
        }

        public T this[short index] { get { return _controls.TryGetValue(index, out T c) ? c : null; } }

        public short Count() { return (short)_controls.Count; }

        public short LBound() { foreach (short k in _controls.Keys) return k; return 0; }

        public short UBound() { short u = -1; foreach (short k in _controls.Keys) u = k; return u; }

        public short GetIndex(T control)
        {
            foreach (var kv in _controls)
                if (ReferenceEquals(kv.Value, control)) return kv.Key;
            return -1;
        }

        public void SetIndex(T control, short index)
        {
            short old = GetIndex(control);
            if (old >= 0) _controls.Remove(old);
            else HookUpControlEvents(control);
            _controls[index] = control;
        }

        public void ResetIndex(T control)
        {
            short old = GetIndex(control);
            if (old >= 0) _controls.Remove(old);
        }

        protected virtual void HookUpControlEvents(T control) { }

        public IEnumerator GetEnumerator() { return _controls.Values.GetEnumerator(); }

        public void BeginInit() { }

        public void EndInit() { }
    }

    public class ButtonArray : BaseControlArray<Button>
    {
        public ButtonArray() { }
        public ButtonArray(IContainer container) : base(container) { }
        public event EventHandler Click;
        protected override void HookUpControlEvents(Button control)
        {
            control.Click += (s, e) => Click?.Invoke(s, e);
        }
    }

    public class LabelArray : BaseControlArray<Label>
    {
        public LabelArray() { }
        public LabelArray(IContainer container) : base(container) { }
        public event EventHandler Click;
        protected override void HookUpControlEvents(Label control)
        {
            control.Click += (s, e) => Click?.Invoke(s, e);
        }
    }

    public class GroupBoxArray : BaseControlArray<GroupBox>
    {
        public GroupBoxArray() { }
        public GroupBoxArray(IContainer container) : base(container) { }
    }

    public class FileListBoxArray : BaseControlArray<FileListBox>
    {
        public FileListBoxArray() { }
        public FileListBoxArray(IContainer container) : base(container) { }
        public event EventHandler SelectedIndexChanged;
        protected override void HookUpControlEvents(FileListBox control)
        {
            control.SelectedIndexChanged += (s, e) => SelectedIndexChanged?.Invoke(s, e);
        }
    }
}
