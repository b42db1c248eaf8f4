/*
 * Keeps one parsed IAConfig per file, so repeated requests for an unchanged file skip reparsing.
 * GetOrRead looks up the upper-cased path under a lock. It returns the cached config when the
 * stored timestamp is within one second of the file's current last-write time. Otherwise it reads
 * the file and stores the new config with that time. Callers asking for a cached file share the
 * same instance.
 */
using System;
using System.Collections.Generic;
using Ralvero.Common.Data;
using System.IO;

namespace Ralvero.Common.IA {
    static class IAConfigCache {

        private class CacheItem {
            public DateTime Date { get; set; }
            public IAConfig Config { get; set; }
        }

        private static Dictionary<string, CacheItem> Items { get; } = new Dictionary<string, CacheItem>();

        //--------------------------------------------------------
        public static IAConfig GetOrRead(string filePath) {
            //--------------------------------------------------------ファイルがない
            if(!File.Exists(filePath)) {
                throw Exceptions.FileRead(filePath);
            }

            //--------------------------------------------------------キャッシュから探す
            lock (Items) {
                var item = Items.ValueOrDefault(filePath.ToUpper());
                if (item != null) { //キャッシュにあれば
                    if ((item.Date - filePath.ToFile().LastWriteTime).Abs() <= IntMixIn.Sec(1)) { //日時が1秒以内なら同じとみなす
                        return item.Config;
                    }
                }
            }

            //--------------------------------------------------------ファイルから読む
            var iaConfig = new IAConfig();
            // The read happens outside the lock. Two threads that miss at the same time both read
            // the file, and the later store replaces the earlier one.
            if (!iaConfig.Read(filePath)) { //読込失敗
                throw Exceptions.FileRead(filePath);
            }
            Log.Add("IAConfigCache", "Read " + filePath);

            //--------------------------------------------------------キャッシュに格納
            lock (Items) {
                Items[filePath.ToUpper()] = new CacheItem() {
                    Date = filePath.ToFile().LastWriteTime,
                    Config = iaConfig
                };
            }

            return iaConfig;
        }
    }
}
