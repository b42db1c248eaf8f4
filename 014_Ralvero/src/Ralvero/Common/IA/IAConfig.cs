/*
 * Holds an ordered list of task configurations plus run settings, and moves them to and from an
 * ini store. Paths ending in .db use a SQLite-backed store. Reading resolves each task's class by
 * name through reflection and lets the task read its own section; writing stores each task's full
 * type name so it can be recreated. Validate normalises settings and fills blank task keys. Check
 * verifies before a run that keys are unique and that every referenced key exists. WriteDotFile
 * renders the dependencies as a Graphviz graph.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using Ralvero.Common.Data;

namespace Ralvero.Common.IA {
    public class IAConfig : ConfigBase {

        public List<IATaskConfigBase> Tasks{get; private set;}
        public string FilePath { get; set; }

        public int MaxParallelCount { get; set; }

        /// <summary>
        /// Runs once, before the first instance is created or any static member is used, so
        /// LanbetroIA is initialised before any task is loaded.
        /// </summary>
        static IAConfig() {
            LanbetroIA.Initialize();
        }

        public IAConfig() {
            Tasks = new List<IATaskConfigBase>();
            FilePath = "";
            MaxParallelCount = 32;
        }

        //--------------------------------------------------------読込
        protected override string DefaultFilePath {
            get {
                return ""; //パスがないといけない
            }
        }

        /// <summary>
        /// The extension test ignores case, so both "a.db" and "A.DB" get an IniOnSQLite store.
        /// </summary>
        protected override IniBase CreateIni(string path) {
            if (path.Right(3).ToUpper() == ".DB") {
                return new IniOnSQLite(path);
            }

            return base.CreateIni(path);
        }

        /// <summary>
        /// Section "Tasks" holds FilePath, Count and MaxParallelCount, and sections "Task0" to
        /// "Task{Count-1}" each hold one task. FilePath falls back to the path of the ini being
        /// read. Tasks is cleared first, so a failed read leaves only the tasks read before the
        /// failing one.
        /// </summary>
        protected override bool ReadInner(IniBase ini) {
            ini.Section = "Tasks";
            FilePath = ini.GetValue("FilePath", ini.FilePath);
            var count = ini.GetValue("Count", 0);
            MaxParallelCount = ini.GetValue("MaxParallelCount", 32);

            Tasks.Clear();
            for (int i = 0; i < count; i++) {
                ini.Section = "Task" + i;
                var className = ini.GetValue("ClassName", "");
                var taskConfig = TaskConfigClassNameToObj(className);

                if (!taskConfig.Read(ini)) { //読み失敗
                    return false;
                }

                Tasks.Add(taskConfig);
            }

            return true;
        }

        /// <summary>
        /// FilePath is written only when all is true. Count comes from Tasks.Count, so a later read
        /// visits exactly the sections written here.
        /// </summary>
        protected override bool WriteInner(IniBase ini, bool all) {
            ini.Section = "Tasks";
            if (all) {
                ini.SetValue("FilePath", FilePath);
            }
            ini.SetValue("Count", Tasks.Count);
            ini.SetValue("MaxParallelCount", MaxParallelCount);

            for (int c = 0; c < Tasks.Count; c++) {
                ini.Section = "Task" + c;
                ini.SetValue("ClassName", Tasks[c].GetType().FullName);

                if (!Tasks[c].Write(ini, all)) { //書込失敗
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// A name with no dot is treated as short and prefixed with this namespace, so the short
        /// and full forms of a task config name resolve to the same type. Any failure is logged
        /// together with the names tried and then rethrown, which stops the whole read.
        /// </summary>
        public IATaskConfigBase TaskConfigClassNameToObj(string className) {
            string fullName = "";
            Type classType = null;
            try {
                fullName = className;
                if (!fullName.Contains(".")) {
                    fullName =  "Ralvero.Common.IA." + fullName;
                }
                classType = Type.GetType(fullName);
                return Activator.CreateInstance(classType) as IATaskConfigBase;
            }
            catch (Exception ex) {
                Log.Add(ex);
                Log.Add(StringMixIn.FormatStr("IAConfig.TaskConfigClassNameToObj fullName={0} classType={1}", 
                    fullName, classType == null ? "" : classType.FullName));
                throw; //読込が失敗してしまっては、IAが成立しなくなる。
            }
        }

        //--------------------------------------------------------
        public override void Validate() {
            // Clamps the value into MaxParallelCountRange, then validates each task and gives any
            // task whose key is blank or whitespace a generated key.
            MaxParallelCount = MaxParallelCountRange.ValidateValue(MaxParallelCount);

            foreach (var i in Tasks.Indexes()) {
                Tasks[i].Validate();
                if (Tasks[i].Key.IsNullOrWhiteSpace()) {
                    ResetTaskKey(Tasks[i]);
                }
            }
        }

        /// <summary>
        /// Tries DefaultKey, then DefaultKey2, DefaultKey3 and so on, taking the first key no other
        /// task uses, compared case-insensitively. Example: DefaultKey "Circle" with "Circle" and
        /// "circle2" already taken gives "Circle3". A suffix of 1 is never produced.
        /// </summary>
        private void ResetTaskKey(IATaskConfigBase taskConfig) {
            //--------------------------------------------------------自身以外のキー
            var keys = Tasks.Where(x => x != taskConfig).ToList(x => x.Key);

            //--------------------------------------------------------新しいキー。taskConfig.DefaultKey + 数字
            int index = 1;
            string newKey;
            while (true) {
                newKey = taskConfig.DefaultKey + (index >= 2 ? index.ToString() : "");
                if (!keys.ContainsIgnoreCase(newKey)) {
                    break;
                }
                index++;
            }

            //--------------------------------------------------------新しいキーを格納
            taskConfig.Key = newKey;
        }


        public Range<int> MaxParallelCountRange {
            get {
                return Range.New(1, 64, 1);
            }
        }

        //--------------------------------------------------------実行前にチェックする
        //正常：true 異常：false
        public bool Check(out string errMsg, IAResult result) {
            // Only tasks that are not AlwaysDisabled take part. Duplicate keys among them fail the
            // check, using exact, case-sensitive comparison. Keys already in result become
            // available for references, but they are added after the duplicate test. Each
            // UsedTaskKeys entry of an enabled task must be among these keys; otherwise errMsg
            // gives the task's index, its key and the missing key.
            errMsg = "";

            //--------------------------------------------------------実行される、キーのリストを作る
            var keys = new List<string>();
            foreach (var task in Tasks) {
                if (task.AlwaysDisabled) {
                    continue;
                }
                keys.Add(task.Key);
            }

            //--------------------------------------------------------キーの重複チェック
            foreach (var taskKey in keys) {
                if(keys.Where(x => x == taskKey).Count() >= 2) {
                    errMsg = StringMixIn.FormatStr("task key overlap [{0}]", taskKey);
                    return false;
                }
            }

            //--------------------------------------------------------result.Keyを足す
            keys.AddRange(result.Keys);

            //--------------------------------------------------------参照するキーが、実行前に追加されるキーにあるかチェック
            foreach (var i in Tasks.Indexes()) {
                var task = Tasks[i];
                if (task.AlwaysDisabled) {
                    continue;
                }

                foreach (var useTaskKey in task.UsedTaskKeys) {
                    if (!keys.Contains(useTaskKey)) {
                        errMsg = StringMixIn.FormatStr("{0}.{1}\rnot found task key [{2}]", i, task.Key, useTaskKey);
                        return false;
                    }
                }
            }

            return true;
        }

        //--------------------------------------------------------
        public T GetTask<T>(string key) where T: IATaskConfigBase {
            // Returns null both when no task has the key and when the task found is not a T.
            return GetTask(key) as T;
        }

        /// <summary>
        /// Compares keys exactly and returns the first match in list order, or null when there is
        /// none.
        /// </summary>
        public IATaskConfigBase GetTask(string key) {
            foreach (var item in Tasks) {
                if (item.Key == key) {
                    return item;
                }
            }
            return null;
        }

        //--------------------------------------------------------
        public bool WriteDotFile(string path) {
            return WriteDotFile(path, null);
        }

        /// <summary>
        /// Logs any exception and returns false instead of throwing. Disabled tasks get no node, so
        /// edges to or from them are left out. A key shared by several tasks maps to the first
        /// matching node.
        /// </summary>
        public bool WriteDotFile(string path, IATaskConfigBase highlightedTaskConfig) {
            try {
                var dot = new DotGraph();
                dot.MaxSize = new PointF(30, 30);

                var nodeKeys = new Dictionary<DotNode, string>();

                foreach (var taskIndex in Tasks.Indexes()) {
                    var task = Tasks[taskIndex];
                    if (task.AlwaysDisabled) {
                        continue;
                    }

                    var node = dot.Nodes.Add();
                    // The label shows the list index, display name and key, plus the comment when
                    // it has text.
                    node.Label = string.Format("{0}. {1}\n{2}", taskIndex, task.Name, task.Key);
                    if (!task.Comment.IsNullOrWhiteSpace()) {
                        node.Label += "\n" + task.Comment;
                    }
                    node.FontSize = 9;
                    node.Shape = DotShape.Box;
                    // The fill is the category colour blended with white. The highlighted task
                    // also gets an orange, bold outline.
                    node.FillColor = IATaskCategoryMixIn.Color(task.Category).Blend(Color.White, 0.7);
                    if (task == highlightedTaskConfig) {
                        node.Color = System.Drawing.Color.DarkOrange;
                        node.Style = new DotStyle(DotStyle.Filled, DotStyle.Bold);
                    }

                    node.Id = task.Key;
                    nodeKeys.Add(node, task.Key);
                }

                foreach (var task in Tasks) {
                    var node = dot.Nodes.Values.FirstOrDefault(x => nodeKeys[x] == task.Key);
                    if (node != null) {
                        // Each dependency becomes an edge from the task that provides it to this
                        // task. The edge is gray by default and black when the dependency is an
                        // image input.
                        foreach (var useTaskKey in task.UsedTaskKeys.RemoveOverlap()) {
                            var useNode = dot.Nodes.Values.FirstOrDefault(x => nodeKeys[x] == useTaskKey);
                            if (useNode != null) {
                                var edge = dot.Edges.Add(useNode, node);
                                edge.Color = System.Drawing.Color.LightGray;
                                if (task.UsedImageTaskKeys.Contains(nodeKeys[useNode])) {
                                    edge.Color = System.Drawing.Color.Black;
                                }
                            }
                        }
                    }
                }

                dot.WriteFile(path);

                return true;
            }
            catch (Exception ex) {
                Log.Add(ex);
                return false;
            }
        }

        public string Folder {
            get {
                // The directory part of FilePath, which ReadInner sets to the file being read when
                // no path is stored.
                return System.IO.Path.GetDirectoryName(FilePath);
            }
        }
    }
}
