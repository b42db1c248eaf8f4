namespace Ralvero.Common.Data
{
    public static class ITaggableMixIn
    {
        /// <summary>^O^ȂꍇftHgl߂B</summary>
        /// <typeparam name="T">߂^</typeparam>
        /// <returns>^O^Ȃꍇ default(T)Ԃ</returns>
        public static T TagOrDefault<T>(this ITaggable obj)
        {
            return obj.TagOrDefault(default(T));
        }

        /// <summary>^O^ȂꍇftHgl߂B</summary>
        /// <typeparam name="T">߂^</typeparam>
        /// <param name="def">^O^Ȃꍇ Ԃl</param>
        /// <returns>^O^Ȃꍇ def Ԃ</returns>
        public static T TagOrDefault<T>(this ITaggable obj, T def)
        {
            // A null Tag never matches the pattern, so it returns def even for reference types.
            if(obj.Tag is T t)
            {
                return t;
            }

            return def;
        }
    }
}
