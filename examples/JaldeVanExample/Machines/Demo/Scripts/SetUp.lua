-- Tool-changer set-up of the Demo machine: positions T1..T4 in two groups; head H1 has one exit,
-- H2 two. Inputs and outputs pass through the globals of table STU; STU.ERR = 0 means success.
STU = STU or {}

local POS = { { tcpos = "T1", head = "H1", group = "G1" }, { tcpos = "T2", head = "H1", group = "G1" },
              { tcpos = "T3", head = "H2", group = "G2" }, { tcpos = "T4", head = "H2", group = "G2" } }
local EXITS = { H1 = 1, H2 = 2 }

local function find(tcpos)
  for i, p in ipairs(POS) do
    if p.tcpos == tcpos then return i, p end
  end
end

function STU.GetTcPosFromPos()
  local p = POS[STU.INDEX]
  if p then STU.TCPOS, STU.ERR = p.tcpos, 0 else STU.ERR = 1 end
end

function STU.GetTcPosHeadGroupFromPos()
  local p = POS[STU.INDEX]
  if p then STU.TCPOS, STU.HEAD, STU.GROUP, STU.ERR = p.tcpos, p.head, p.group, 0
  else STU.TCPOS, STU.HEAD, STU.GROUP, STU.ERR = "", "", "", 1 end
end

function STU.GetGroupFromTcPos()
  local _, p = find(STU.TCPOS)
  if p then STU.GROUP, STU.ERR = p.group, 0 else STU.ERR = 1 end
end

function STU.GetPosFromTcPos()
  local i = find(STU.TCPOS)
  if i then STU.POS, STU.ERR = "Pos" .. i, 0 else STU.ERR = 1 end
end

-- A tool goes on the head of its position, on the first exit.
function STU.GetValidHeadExitForPos()
  local _, p = find(STU.TCPOS)
  if p then STU.HEAD, STU.EXIT, STU.ERR = p.head, 1, 0 else STU.ERR = 1 end
end

function STU.IsCompatibleHeads()
  STU.ISVALID, STU.ERR = STU.HEAD1 == STU.HEAD2, 0
end

function STU.IsValidHead()
  STU.ISVALID, STU.ERR = EXITS[STU.HEAD] ~= nil, 0
end

function STU.IsValidExit()
  STU.ISVALID, STU.ERR = STU.EXIT <= (EXITS[STU.HEAD] or 0), 0
end

function STU.IsValidTcPosFromHead()
  local _, p = find(STU.TCPOS)
  STU.ISVALID, STU.ERR = p ~= nil and p.head == STU.HEAD, 0
end
