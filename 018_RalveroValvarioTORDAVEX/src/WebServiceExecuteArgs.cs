/*
 * Carries the details of one web service call: display name, method name, parameter, the McIds
 * involved, retry and history flags, and timing and result fields. The constructors turn null
 * inputs into empty values and clean the McIds list.
 */
using System;
using System.Collections.Generic;

using System.Linq;

using Ralvero.Common.Data;
using GalleVio.WebServiceErrors;
using System.Runtime.CompilerServices;

namespace Ralvero.Valvario.TORDAVEX
{
    public class WebServiceExecuteArgs
    {
        public bool ForRelogin { get; set; } = false;
        public bool CanRetry { get; set; } = true;

        public string MethodName { get; set; }        
        
        
        
        string _DisplayName { get; set; } = "";
        public string Log { get; set; } = "";
        public DateTimeOffset BeginDate { get; set; } = DateTimeOffset.Now;
        public DateTimeOffset EndDate { get;set; }
        public bool IsSuccess { get; set; }
        public object Parameter { get; set; }
        public List<string> McIds { get; set; } = new List<string>();
        public bool AddHistory { get; set; } = true;
        public string ActiveFormName { get; set; } = "";


        /// <summary>
        /// CallerMemberName fills methodName with the calling member's name, so new
        /// WebServiceExecuteArgs() inside Foo sets MethodName to Foo.
        /// </summary>
        public WebServiceExecuteArgs([CallerMemberName]string methodName = "")
        {
            MethodName = methodName?? "";
        }
        /// <summary>
        /// Passes an explicit empty method name, so MethodName stays empty instead of taking the
        /// caller's name.
        /// </summary>
        public WebServiceExecuteArgs(string displayName, object parameter) : this(displayName, parameter, new List<string>(), "")
        {
        }
        public WebServiceExecuteArgs(string displayName, object parameter,string mcId, [CallerMemberName] string methodName = "") : this(displayName, parameter, List.New(mcId), methodName)
        {
        }
        public WebServiceExecuteArgs(string displayName, object parameter,List<string> mcIds, [CallerMemberName] string methodName = "")
        {
            DisplayName = displayName ?? "";            
            MethodName = methodName ?? "";
            Parameter = parameter;
            McIds = mcIds ?? new List<string>();

            // After RemoveNullOrWhiteSpace, Distinct keeps the first of each repeat, so the list
            // A, B, A becomes A, B.
            McIds =McIds.RemoveNullOrWhiteSpace().Distinct().ToList();
        }

        public string DisplayName
        {
            get
            {                
                return _DisplayName;
            }
            set
            {
                _DisplayName = value.RemoveBracket("||");
            }
        }
    }
}
