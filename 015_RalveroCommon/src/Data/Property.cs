using System.Collections.Generic;

namespace Ralvero.Common.Data
{
    /// <summary>プロパティの設定の決まり文句</summary>
    public static class Property
    {
        /// <summary>Sets the field and runs changed, when the value differs.</summary>
        public static void Set<T>(ref T field, T value, Action changed)
        {
            if (EqualityComparer<T>.Default.Equals(field, value)) { return; }
            field = value;
            changed?.Invoke();
        }
    }
}
