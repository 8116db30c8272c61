// Stand-in for BootstrapBlazor.Components (the package has no net48 build): the table-generation attributes,
// enums and the SelectedItem type that the models carry. Declarations only; nothing here runs.
using System;

namespace BootstrapBlazor.Components
{
    public enum Alignment { None, Left, Center, Right }

    public enum BreakPoint { None, ExtraExtraSmall, ExtraSmall, Small, Medium, Large, ExtraLarge, ExtraExtraLarge }

    public enum SortOrder { Unset, Asc, Desc }

    [AttributeUsage(AttributeTargets.Property | AttributeTargets.Field)]
    public class AutoGenerateColumnAttribute : Attribute
    {
        public bool Visible { get; set; } = true;
        public string FormatString { get; set; }
        public Alignment Align { get; set; }
        public BreakPoint ShownWithBreakPoint { get; set; }
        public int Order { get; set; }
        public bool IsReadonlyWhenAdd { get; set; }
        public bool IsReadonlyWhenEdit { get; set; }
        public bool Ignore { get; set; }
        public bool DefaultSort { get; set; }
        public SortOrder DefaultSortOrder { get; set; }
        public string LookupServiceKey { get; set; }
        public bool ShowSearchWhenSelect { get; set; }
        public bool TextWrap { get; set; }
    }

    [AttributeUsage(AttributeTargets.Class)]
    public class AutoGenerateClassAttribute : Attribute
    {
        public bool Searchable { get; set; }
        public bool Filterable { get; set; }
        public bool Sortable { get; set; }
        public bool ShowTips { get; set; }
    }

    /// <summary>
    /// BootstrapBlazor's SelectedItem also has a constructor taking value and text, but this one
    /// has only the parameterless one, so items are built by setting Text and Value.
    /// </summary>
    public class SelectedItem
    {
        public string Text { get; set; }
        public string Value { get; set; }
    }
}
