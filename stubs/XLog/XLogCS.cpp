// Stand-in for the native log library XLogCS_M40_01_64.dll that XLogLib.cs binds to (Mono maps the
// name to this library through XGem300ProNet.dll.config). It writes each line, stamped with the
// time, to a text file per kind (Proc, Alarm, Debug, Send, Recv) under the log directory:
//   <Directory>[/<yyyyMMdd> with SubDirectory=1]/<Prefix>_<kind>[_<yyyyMMdd> with DailyLog=1].<Extension>
// InitializeLog takes its options as "Key=Value" pairs joined by ';' (Directory, Prefix,
// Extension, KeepDay, DailyLog, SubDirectory) and removes log files older than KeepDay days.
// Lines written before InitializeLog or after TerminateLog are dropped.
#include <chrono>
#include <cstdio>
#include <ctime>
#include <filesystem>
#include <fstream>
#include <mutex>
#include <sstream>
#include <string>

namespace fs = std::filesystem;

namespace
{
    std::mutex g_lock;
    bool g_open = false;
    std::string g_dir = "Log", g_prefix = "XGem", g_ext = "log";
    int g_keepDay = 0;
    bool g_daily = false, g_subDir = false;

    std::string Stamp(const char* format)
    {
        std::time_t now = std::time(0);
        std::tm local;
        localtime_r(&now, &local);
        char buf[64];
        std::strftime(buf, sizeof(buf), format, &local);
        return buf;
    }

    void Write(const char* kind, const std::string& text)
    {
        std::lock_guard<std::mutex> guard(g_lock);
        if (!g_open) return;
        std::string day = Stamp("%Y%m%d");
        fs::path dir = g_subDir ? fs::path(g_dir) / day : fs::path(g_dir);
        std::error_code ec;
        fs::create_directories(dir, ec);
        std::string name = g_prefix + "_" + kind + (g_daily ? "_" + day : std::string()) + "." + g_ext;
        std::ofstream out(dir / name, std::ios::app);
        long ms = (long)(std::chrono::duration_cast<std::chrono::milliseconds>(
                    std::chrono::system_clock::now().time_since_epoch()).count() % 1000);
        char msPart[8];
        std::snprintf(msPart, sizeof(msPart), ".%03ld", ms);
        out << Stamp("%Y-%m-%d %H:%M:%S") << msPart << " " << text << "\n";
    }

    std::string Dump(const unsigned char* p, int n)
    {
        std::ostringstream s;
        s << "len=" << n;
        char hex[4];
        for (int i = 0; p != 0 && i < n; i++)
        {
            std::snprintf(hex, sizeof(hex), " %02X", p[i]);
            s << hex;
        }
        return s.str();
    }

    void RemoveOld()
    {
        std::error_code ec;
        if (g_keepDay <= 0 || !fs::is_directory(g_dir, ec)) return;
        fs::file_time_type limit = fs::file_time_type::clock::now() - std::chrono::hours(24 * g_keepDay);
        for (fs::recursive_directory_iterator it(g_dir, ec), end; !ec && it != end; it.increment(ec))
        {
            if (it->is_regular_file(ec) && it->path().filename().string().rfind(g_prefix + "_", 0) == 0
                && it->path().extension() == "." + g_ext && it->last_write_time(ec) < limit)
                fs::remove(it->path(), ec);
        }
    }
}

extern "C"
{
    int InitializeLog(const char* sCfg)
    {
        std::lock_guard<std::mutex> guard(g_lock);
        std::stringstream cfg(sCfg == 0 ? "" : sCfg);
        std::string pair;
        while (std::getline(cfg, pair, ';'))
        {
            size_t eq = pair.find('=');
            if (eq == std::string::npos) continue;
            std::string key = pair.substr(0, eq), value = pair.substr(eq + 1);
            if (key == "Directory" && !value.empty()) g_dir = value;
            else if (key == "Prefix" && !value.empty()) g_prefix = value;
            else if (key == "Extension" && !value.empty()) g_ext = value;
            else if (key == "KeepDay") g_keepDay = std::atoi(value.c_str());
            else if (key == "DailyLog") g_daily = value == "1";
            else if (key == "SubDirectory") g_subDir = value == "1";
        }
        RemoveOld();
        g_open = true;
        return 0;
    }

    int TerminateLog()
    {
        std::lock_guard<std::mutex> guard(g_lock);
        g_open = false;
        return 0;
    }

    void WriteAlarmLog(int nAlarmId, const char* sLog)
    {
        Write("Alarm", "(" + std::to_string(nAlarmId) + ") " + (sLog == 0 ? "" : sLog));
    }

    void WriteProcLog(const char* sLog)
    {
        Write("Proc", sLog == 0 ? "" : sLog);
    }

    void WriteDebugLog(const char* sKey, const char* sLog)
    {
        Write("Debug", std::string("[") + (sKey == 0 ? "" : sKey) + "] " + (sLog == 0 ? "" : sLog));
    }

    void WriteSendLog(unsigned char* pfValue, int nLen)
    {
        Write("Send", Dump(pfValue, nLen));
    }

    void WriteRecvLog(unsigned char* pfValue, int nLen)
    {
        Write("Recv", Dump(pfValue, nLen));
    }
}
