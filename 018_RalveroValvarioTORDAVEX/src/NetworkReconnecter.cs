/*
 * Keeps a saved list of wireless and mobile broadband adapter names and, when enabled, bounces
 * each adapter and reconnects its saved profiles. SetSetting must run first: it stores the flag
 * and folder, loads the list from NetworkReconnect.param, merges in the adapters present now and
 * writes the result back. Exec repeats that refresh inside an async task and then reconnects every
 * listed name. Names are only ever added, so an adapter seen once stays listed after it is gone.
 */
using System;
using System.Collections.Generic;
using Ralvero.Common.Data;
using System.IO;
using Ralvero.Common;
using System.Linq;
using System.Net.NetworkInformation;

namespace Ralvero.Valvario.TORDAVEX
{
    class NetworkReconnecter
    {
        bool Enable { get;  set; }
        DirectoryInfo Dir { get; set;} 
        public void SetSetting(bool enable,DirectoryInfo dir)
        {
            Enable = enable;
            Dir = dir;
            if (Enable.Not())
            {
                return;
            }

            ReadFile();
            RefreshNetNames();
        }

        IniBase GetIni()
        {
            // Each call builds a new ini object over the param file in Dir, so Dir must be set,
            // and callers wrap it in using.
            return new IniOnMemory(Dir.GetFile("NetworkReconnect.param").FullName);
        }
        IniFlow<NetworkReconnecter> IniFlow
        {
            get
            {
                var flow = new IniFlow<NetworkReconnecter>(this);                              
                    flow.AddSection("NetworkReconnect");
                    flow.Add(x => x.NetNames, new List<string>());
                return flow;
            }
        }
        void ReadFile()
        {
            if(Dir==null){return;}

            using (var ini=this.GetIni())
            {
                IniFlow.Read(ini);
            }
        }
        void WriteFile()
        {
            if (Dir == null) { return; }

            using (var ini = this.GetIni())
            {
                IniFlow.Write(ini, true);
            }
        }
        List<string> NetNames { get; set; } = new List<string>();
        List<string> GetNetNames()
        {
            var names = new List<string>();
            var types = new List<NetworkInterfaceType>
            {
                NetworkInterfaceType.Wwanpp,
                NetworkInterfaceType.Wwanpp2,
                NetworkInterfaceType.Wman,
                NetworkInterfaceType.Wireless80211
            };
            foreach (var n in NetworkInterface.GetAllNetworkInterfaces())
            {
                // Only the two WWAN PPP types, WMAN and 802.11 wireless count, and unnamed
                // adapters are skipped because the name is what later goes to Netsh.
                if (types.Contains(n.NetworkInterfaceType).Not()) {
                    continue;
                }
                if (n.Name.IsNullOrEmpty()) {
                    continue;
                }
                names.Add(n.Name);
            }
            return names;
        }
        void RefreshNetNames()
        {
            NetNames.AddRange(GetNetNames());
            // Distinct drops repeats, so a file holding Wi-Fi plus a live adapter named Wi-Fi
            // yields Wi-Fi once, and the merged list is then saved.
            NetNames=NetNames.Distinct().ToList();
            WriteFile();
        }
        void Reconnect(string name)
        {
            Netsh.SetNetworkEnable(name, false);
            Netsh.SetNetworkEnable(name, true);

            var wlans = Netsh.GetWLanProfiles(name);
            if (wlans.IsSuccess) {
                // WLAN profiles are tried last to first, and a failed profile lookup skips only
                // that step, not the mobile broadband one.
                foreach (var w in wlans.Value.AsEnumerable().Reverse()) {
                    Netsh.ConnectWLan(w, name);
                }
            }
            var mbns = Netsh.GetMbnProfiles(name);
            if (mbns.IsSuccess) {
                foreach (var w in mbns.Value) {
                    Netsh.ConnectMbn(w, name);
                }
            }
        }
        public void Exec()
        {
            if (Enable.Not()) {
                return;
            }

            Skin.Async(() =>
            {
                // The refresh and reconnect run under a fixed lock key, and refreshing first means
                // adapters seen for the first time are reconnected in the same pass.
                Skin.TryLock("8B6E3114-A6F1-4422-8B02-7710F45F9051", () =>
                {
                    Skin.Log(Current.Method, () =>
                    {
                        RefreshNetNames();

                        foreach (var n in NetNames)
                        {
                            Reconnect(n);
                        }
                    });
                });
            });
        }
    }
}
